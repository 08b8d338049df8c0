' Turns service events, contract conditions and counter readings into sales and ticket documents.
' ProcessEventDocument reads one event row and, depending on its type, either fills a
' DocumentEntryForm with a service line and consumable lines or builds one remission form per key
' value for pending supplies; when automatic it validates, saves and disposes the forms without
' showing them. AddConsumableLines and BuildSerialDescription supply the lines and description
' text that ProcessEventDocument needs. CreateWorkflowDocument and CreateServiceDocument write a
' ticket row and its reading rows, then start and advance a workflow line. ProcessServiceReadings
' collects counter averages into VolumeGroup objects and, for each group, calls InsertEventRecord
' and then ProcessEventDocument in automatic mode.
Imports DrataLor
Imports DrataLor.Estructuras
Imports objCaptura

''' <summary>
''' The module declares no fields of its own. Its procedures share work only through parameters,
''' ByRef arguments, the passed clsConexion and the AppGlobals members they call, so each call can
''' be made on its own.
''' </summary>
Module ServiceEventProcessor

    ''' <summary>
    ''' Returns False when the event's product code is not found, when AddConsumableLines fails,
    ''' when an automatic service document ends up with no lines, or when a volume group's serial
    ''' list matches the stop text. Otherwise it returns True, including when an automatic document
    ''' fails ValidateDocument and is disposed without being saved, and when the event type matches
    ''' none of the handled cases.
    ''' </summary>
    Public Function ProcessEventDocument(ByVal companyIndex As Long, ByVal eventIndex As Long, ByVal onSaved As Fenleza.frmDatos.GuardadoHandler, ByVal automatic As Boolean, ByVal workflowLine As clsLineaFlujoTrabajo,
                                         ByVal resetSubLine As Boolean, ByVal volumes As VolumeGroup, ByVal applyDocumentIndex As Long, ByVal ownerForm As Form, ByVal connection As clsConexion, ByVal notes As String, ByVal inputText As String, ByVal addressIndex As Long, ByVal buttonValue As Long, ByVal buttonText As String) As Boolean

        Dim servicePrice As Decimal = 0
        Dim flowLine As clsLineaFlujoTrabajo = Nothing
        Dim errorMessage As String = String.Empty
        ' The server time is read once here. The remission branch uses it as the reference date
        ' for AnalizarPromedio when no volume group is supplied.
        Dim serverTime As Date = connection.HoraServidor
        ' Both flags start as True. They are then overwritten from the event row, where a stored 0
        ' means the text is included and any other byte value leaves it out.
        Dim includeRange As Boolean = True
        Dim includeDate As Boolean = True
        Dim currencyControl As ocxMostrarMoneda = Nothing
        Dim eventType As srTipoEvento
        Dim fiscalCode As String = String.Empty
        Dim eventDate As Date
        Dim description As String
        Dim rangeStart, rangeEnd As Integer
        Dim withoutService, includeConsumables, countSerials As Byte
        Dim productCode As String
        Dim clientIndex, paymentMethodIndex, currencyIndex, documentCurrencyIndex, personnelIndex As Long
        Dim appliedEventIndex, contractConditionIndex, serviceIndex, processLineIndex, productIndex As Long

        ' Rows(0) needs the query to return at least one row, so an unknown event index raises an
        ' exception here. The column values are assigned through implicit conversions from Object.
        Using dt As DataTable = connection.Consultar(StringDecoder.GetString(-943495449) & eventIndex, True)
            With dt.Rows(0)
                fiscalCode = .Item(StringDecoder.GetString(-943496408))
                eventDate = .Item(StringDecoder.GetString(-943718184))
                includeRange = (CByte(.Item(StringDecoder.GetString(-943496410))) = 0)
                includeDate = (CByte(.Item(StringDecoder.GetString(-943496384))) = 0)
                description = .Item(StringDecoder.GetString(-943631694))
                rangeEnd = .Item(StringDecoder.GetString(-943496343))
                withoutService = .Item(StringDecoder.GetString(-943496336))
                includeConsumables = .Item(StringDecoder.GetString(-943496313))
                countSerials = .Item(StringDecoder.GetString(-943496297))
                eventType = CByte(.Item(StringDecoder.GetString(-943717029)))
                productCode = .Item(StringDecoder.GetString(-943688064))
                clientIndex = .Item(StringDecoder.GetString(-943616018))
                paymentMethodIndex = .Item(StringDecoder.GetString(-943685690))
                currencyIndex = .Item(StringDecoder.GetString(-943496257))
                documentCurrencyIndex = .Item(StringDecoder.GetString(-943496253))
                personnelIndex = .Item(StringDecoder.GetString(-943496233))
                rangeStart = .Item(StringDecoder.GetString(-943715301))
                servicePrice = .Item(StringDecoder.GetString(-943496194))
                appliedEventIndex = .Item(StringDecoder.GetString(-943496701))
                contractConditionIndex = .Item(StringDecoder.GetString(-943526781))
                serviceIndex = .Item(StringDecoder.GetString(-943513859))

                ' A caller-supplied workflow line takes precedence and is rebuilt from its process
                ' index, which gives the document its own instance. If there is no caller line,
                ' the event row decides: a null in the checked column means no flow line, and
                ' otherwise one is built from two event columns.
                If workflowLine IsNot Nothing Then
                    flowLine = New clsLineaFlujoTrabajo(workflowLine.IndiceProcesoLineaFlujoTrabajo, connection)
                    processLineIndex = flowLine.IndiceProcesoLineaFlujoTrabajo
                ElseIf .IsNull(StringDecoder.GetString(-943496660)) Then
                    flowLine = Nothing
                    processLineIndex = 0
                Else
                    flowLine = New clsLineaFlujoTrabajo(CLng(.Item(StringDecoder.GetString(-943616171))), CLng(.Item(StringDecoder.GetString(-943496660))), dcTipoObjeto.ProcesoServicio, connection)
                    processLineIndex = flowLine.IndiceProcesoLineaFlujoTrabajo
                    ' A flow line that reports SinProceso is disposed and dropped.
                    ' processLineIndex goes back to 0, so GuardarDocumento later receives 0.
                    If flowLine.SinProceso Then
                        flowLine.Dispose()
                        flowLine = Nothing
                        processLineIndex = 0
                    End If
                End If
            End With
        End Using

        ' Only the technical service, public service and credit-remission event types do any work.
        ' Any other type skips the Select and returns True with no document created.
        Select Case eventType

            Case srTipoEvento.ServicioTecnico, srTipoEvento.ServicioPublico

                ' A technical event with no service line and no consumables has nothing to place
                ' in a document, so it succeeds at once. Public service events never take this
                ' exit because they always go through the consumables branch.
                If withoutService = 1 And includeConsumables = 0 And eventType = srTipoEvento.ServicioTecnico Then
                    Return True
                End If

                ' BuscarCodigoProducto returns 0 when the event's product code has no matching
                ' product. The method then shows the referenced message number 12 and stops with
                ' False before any form is created.
                productIndex = AppGlobals.Variables.BuscarCodigoProducto(connection, companyIndex, productCode)

                If productIndex = 0 Then
                    MsgBox(AppGlobals.Languages.MensajePantallaReferencia(StringDecoder.GetString(-943717432), StringDecoder.GetString(-943717423), 12, String.Empty),
                           MsgBoxStyle.Information, StringDecoder.GetString(-943712925))
                    Return False
                End If

                Dim document As DocumentEntryForm

                ' In manual mode the form is opened through OpenFormInstance and cast to
                ' DocumentEntryForm. In automatic mode a form is created but not shown, marked
                ' DocumentoEnlace and loaded with Cargar. Both paths pass the same document type
                ' literal 202 together with the client index and the flow line.
                If Not automatic Then
                    document = DirectCast(AppGlobals.OpenFormInstance(clientIndex, StringDecoder.GetString(-943717149), companyIndex, 0, 202, 0, clientIndex, 0, dcTipoObjeto.Ninguno, flowLine, ownerForm, onSaved, Nothing, False, 0, 0, 0), DocumentEntryForm)
                Else
                    document = New DocumentEntryForm
                    document.DocumentoEnlace = True
                    document.Cargar(0, companyIndex, 202, 0, clientIndex, 0, dcTipoObjeto.Ninguno, flowLine)
                End If

                With document
                    ' This control is set to the event's currency so that its TipoCambio can
                    ' convert event prices into the document's currency. It is disposed on every
                    ' exit path of this branch.
                    currencyControl = New ocxMostrarMoneda
                    currencyControl.Iniciar(AppGlobals.Connection, My.Application.Info, companyIndex, ._datosEmpresa.DecimalTipoCambio, False, True)
                    currencyControl.IndiceMoneda(0) = currencyIndex
                    .GetCurrencyDisplayControl().IndiceMoneda(0) = documentCurrencyIndex
                    .GetPaymentMethodControl().IndiceFormaPago = paymentMethodIndex
                    ' The grid state is switched with (True, True) before lines are loaded and
                    ' back with (False, True) once loading ends; the remission branch uses the
                    ' same pairing.
                    .SetGridState(True, True)

                    Dim serviceLine As Captura.capLinea = Nothing
                    Dim serviceItem As celPartida = Nothing
                    Dim serialCount As Integer = 1

                    ' The service line is loaded only when the event does not suppress the service
                    ' and is not a public service event. For public service events the consumable
                    ' lines carry the whole document.
                    If withoutService = 0 And Not (eventType = srTipoEvento.ServicioPublico) Then
                        ' The line is loaded with quantity 1, so its price equals the converted
                        ' service price.
                        serviceLine = .CargarLinea(productIndex, 0, 1D, Nothing, True, 0, False, -1)
                        serviceItem = CType(serviceLine.Objeto, celPartida)

                        ' The price is converted from the event currency to the document currency.
                        ' Example: servicePrice 100 with event rate 20 and document rate 1 gives
                        ' 100 × 20 / 1 = 2000. The same value is then written to the line's price
                        ' cell.
                        serviceItem.Precio = servicePrice * currencyControl.TipoCambio / .GetCurrencyDisplayControl().TipoCambio
                        serviceItem.IndiceCondicionContrato = contractConditionIndex
                        serviceItem.IndiceEventoAplicado = appliedEventIndex
                        serviceLine.Valor(StringDecoder.GetString(-943655350)) = servicePrice * currencyControl.TipoCambio / .GetCurrencyDisplayControl().TipoCambio

                        Dim dateText As String = String.Empty
                        Dim rangeText As String = String.Empty

                        ' The date text is made of a separator followed by the event date,
                        ' formatted and passed through Mayus. The range text joins rangeStart and
                        ' rangeEnd between fixed texts. Both are appended to the event description
                        ' on the service line.
                        If includeDate Then
                            dateText = StringDecoder.GetString(-943718069) & AppGlobals.Functions.Mayus(Format(eventDate, StringDecoder.GetString(-943583559)))
                        End If

                        If includeRange Then
                            rangeText = StringDecoder.GetString(-943704790) & rangeStart & StringDecoder.GetString(-943715440) & rangeEnd
                        End If

                        serviceLine.Valor(StringDecoder.GetString(-943661157)) = description & dateText & rangeText
                    End If

                    ' AddConsumableLines sets this ByRef flag to 1 when at least one product
                    ' produced a line or a note. The flag later decides whether the serial
                    ' description is prepended to the service line.
                    Dim consumablesAdded As Byte = 0

                    ' Consumable lines are added when the event asks for them, and always for
                    ' public service events. On failure an automatic form is disposed but a manual
                    ' form is left open; the currency control is disposed and False is returned.
                    If includeConsumables = 1 Or eventType = srTipoEvento.ServicioPublico Then
                        If Not AddConsumableLines(companyIndex, document, eventIndex, contractConditionIndex, countSerials, serialCount, serviceIndex, eventType, connection, currencyControl, .GetCurrencyDisplayControl(), consumablesAdded) Then
                            If automatic Then
                                .Dispose()
                            End If
                            currencyControl.Dispose()
                            Return False
                        End If

                        ' For public service events, every line already in the grid gets a prefix
                        ' made of the event description, the optional date and range texts, and a
                        ' separator. The loop uses the grid's 1-based line numbers.
                        If eventType = srTipoEvento.ServicioPublico Then
                            Dim publicDateText As String = String.Empty
                            Dim publicRangeText As String = String.Empty

                            If includeDate Then
                                publicDateText = StringDecoder.GetString(-943718069) & AppGlobals.Functions.Mayus(Format(eventDate, StringDecoder.GetString(-943583559)))
                            End If

                            If includeRange Then
                                ' The public-service range text ends with an extra fixed suffix
                                ' that the service-line version does not have.
                                publicRangeText = StringDecoder.GetString(-943704790) & rangeStart & StringDecoder.GetString(-943715440) & rangeEnd & StringDecoder.GetString(-943624781)
                            End If

                            If includeDate Or includeRange Then
                                For lineNumber As Integer = 1 To .GetCapturaControl().TotalLineas()
                                    .GetCapturaControl().Valor(StringDecoder.GetString(-943661157), lineNumber) = description & publicDateText & publicRangeText & StringDecoder.GetString(-943718069) & CStr(.GetCapturaControl().Valor(StringDecoder.GetString(-943661157), lineNumber))
                                Next
                            End If
                        End If
                    End If

                    Dim readOnlyLine As Integer = 0

                    If withoutService = 0 And Not (eventType = srTipoEvento.ServicioPublico) Then
                        ' And binds tighter than Or, so the test is (no consumable line added And
                        ' exactly one line in the grid) Or consumables disabled.
                        ' BuildSerialDescription also overwrites serialCount through ByRef with
                        ' its own row count. Example: three serial rows give serialCount 3.
                        If consumablesAdded = 0 And document.GetCapturaControl().TotalLineas() = 1 Or includeConsumables = 0 Then
                            serviceLine.Valor(StringDecoder.GetString(-943654078)) = BuildSerialDescription(companyIndex, contractConditionIndex, serialCount, connection) & StringDecoder.GetString(-943718069) & CStr(serviceLine.Valor(StringDecoder.GetString(-943654078)))
                        End If

                        ' When serials are counted, serialCount is written into a cell of the
                        ' service line and the line index is kept. The manual path later makes
                        ' that cell read-only.
                        If countSerials = 1 Then
                            serviceLine.Valor(StringDecoder.GetString(-943707827)) = serialCount
                            readOnlyLine = serviceLine.Index
                        End If

                        ' Taxes are recalculated only after the price and the other cell values
                        ' are set, so the result reflects the final values.
                        .RecalculateLineTaxes(serviceLine.Index)
                    End If

                    ' These references are cleared because the For Each loop over the grid and the
                    ' later finishing steps work only through the form.
                    serviceLine = Nothing
                    serviceItem = Nothing

                    ' An automatic document with no lines is disposed and reported as a failure. A
                    ' manual document with no lines stays open for the user.
                    If document.GetCapturaControl().TotalLineas() = 0 And automatic Then
                        .Dispose()
                        currencyControl.Dispose()
                        Return False
                    End If

                    ' The object subtype follows the event type. No other event type can reach
                    ' this point.
                    Select Case eventType
                        Case srTipoEvento.ServicioTecnico
                            .SubTipoObjeto = dcSubTipoObjeto.ServicioTecnico
                        Case srTipoEvento.ServicioPublico
                            .SubTipoObjeto = dcSubTipoObjeto.ServicioPublico
                    End Select

                    ' Grid loading is closed and the personnel index and fiscal code from the
                    ' event are copied onto the form before it is saved or shown.
                    .SetGridState(False, True)
                    .ObtenerFichas().BotonModificando(1) = True
                    .GetPersonalControl().IndicePersonal = personnelIndex
                    .GetFiscalCatalog().CodigoFiscal = fiscalCode

                    ' In automatic mode a ValidateDocument result of 0 leads to an optional reset
                    ' of the sub-line index and then GuardarDocumento with the process line index;
                    ' any other result skips saving. The form is disposed either way. In manual
                    ' mode nothing is saved here and the user finishes the form.
                    If automatic Then
                        If .ValidateDocument(1, errorMessage) = 0 Then
                            If resetSubLine Then
                                .LineaFlujoTrabajo.IndiceSubLinea = 0
                            End If
                            .GuardarDocumento(processLineIndex)
                        End If
                        .Dispose()
                    Else
                        If resetSubLine Then
                            .LineaFlujoTrabajo.IndiceSubLinea = 0
                        End If

                        ' The grid is unlocked first so that the serial-count cell can be set
                        ' read-only on the line recorded earlier.
                        If readOnlyLine > 0 Then
                            .GetCapturaControl().Bloqueado = False
                            .GetCapturaControl().CeldaEditable(StringDecoder.GetString(-943707827), readOnlyLine) = Captura.celEditable.SoloLectura
                        End If
                    End If
                End With

            ' The credit-remission branch builds supply documents for quantities that have not yet
            ' been delivered. Rows sharing the same key column value share one remission form.
            Case srTipoEvento.AbonoRemision

                ' Each form is stored in this Collection under a fixed prefix plus the row's key
                ' column value. Contains and the key lookup later reuse a form for later rows with
                ' the same key.
                Dim documents As New Collection
                Dim query As String = String.Empty
                Dim applyFilter As String = String.Empty

                ' The filter is added to the query only when a document index was supplied.
                ' Otherwise it stays empty and adds nothing.
                If applyDocumentIndex > 0 Then
                    applyFilter = StringDecoder.GetString(-943496653) & applyDocumentIndex & StringDecoder.GetString(-943718069)
                End If

                ' Without a volume group the query is restricted to the event's service index;
                ' with a volume group it is restricted to the group's serial indexes. Both forms
                ' pass the literal 116.
                If volumes Is Nothing Then
                    query = StringDecoder.GetString(-943496636) & applyFilter & StringDecoder.GetString(-943493699) & 116 & StringDecoder.GetString(-943497861) & serviceIndex
                Else
                    ' The serial list starts with a fixed text and receives a separator before
                    ' each serial index, then a text replacement and a closing text are applied. A
                    ' result equal to the fixed comparison text ends the method with False. At
                    ' that point no form has been created and currencyControl is still Nothing.
                    Dim serialList As String = StringDecoder.GetString(-943619432)

                    For Each serialIndex As Long In volumes._serialIndexes
                        serialList = serialList & StringDecoder.GetString(-943717017) & serialIndex
                    Next

                    serialList = serialList.Replace(StringDecoder.GetString(-943619339), StringDecoder.GetString(-943615553)) & StringDecoder.GetString(-943695351)

                    If serialList = StringDecoder.GetString(-943616768) Then Return False

                    query = StringDecoder.GetString(-943494072) & applyFilter & StringDecoder.GetString(-943493699) & 116 & StringDecoder.GetString(-943493205) & serialList
                End If

                Using services As DataTable = connection.Consultar(query, True)

                    ' For each service row, quantity starts as the requested amount, and pending
                    ' stays 0 unless one of the delivery checks below finds something left to
                    ' deliver.
                    For Each service As DataRow In services.Rows

                        Dim pending As Byte = 0
                        Dim delivered As Decimal = 0
                        Dim quantity As Decimal = CDec(service.Item(StringDecoder.GetString(-943714849)))
                        Dim serviceProductIndex As Long = 0

                        ' The product index comes from the first column when it is not null and
                        ' otherwise from a fallback column. It is used both to filter the delivery
                        ' query and for AnalizarPromedio.
                        If Not service.IsNull(StringDecoder.GetString(-943660715)) Then
                            serviceProductIndex = CLng(service.Item(StringDecoder.GetString(-943660715)))
                        Else
                            serviceProductIndex = CLng(service.Item(StringDecoder.GetString(-943716875)))
                        End If

                        ' For row codes 21 and 22, delivered quantity is summed without filtering
                        ' on the applied event, and the request is capped at a limit column.
                        ' Example: limit 10, delivered 7, requested 5 gives 7 + 5 ≥ 10, so
                        ' quantity becomes 3 and the row is pending. With delivered 10, quantity
                        ' becomes 0 and nothing is pending.
                        Select Case CByte(service.Item(StringDecoder.GetString(-943493170)))
                            Case 21, 22
                                ' The delivery query passes the literals 202, 3 and 2 together
                                ' with the contract condition, the product and the row's
                                ' serial-service index. That index is the same column later stored
                                ' in IndiceServicioNumeroSerie.
                                Using delivery As DataTable = connection.Consultar(StringDecoder.GetString(-943518200) & 202 & StringDecoder.GetString(-943493168) & CByte(3) & StringDecoder.GetString(-943717017) & CByte(2) & StringDecoder.GetString(-943493146) & contractConditionIndex & StringDecoder.GetString(-943518042) & serviceProductIndex & StringDecoder.GetString(-943518006) & CLng(service.Item(StringDecoder.GetString(-943656604))) & StringDecoder.GetString(-943517986), True)
                                    With delivery.Rows(0)
                                        If Not .IsNull(StringDecoder.GetString(-943517978)) Then
                                            delivered = CDec(.Item(StringDecoder.GetString(-943519477)))
                                        End If

                                        If delivered + quantity >= CDec(service.Item(StringDecoder.GetString(-943715327))) Then
                                            quantity = CDec(service.Item(StringDecoder.GetString(-943715327))) - delivered
                                        End If

                                        If quantity > 0 Then
                                            pending = 1
                                        End If
                                    End With
                                End Using

                            ' For the other codes the delivery query also filters on the applied
                            ' event. A row is pending when no delivered total exists or when the
                            ' delivered total is less than the requested amount, and quantity then
                            ' becomes the remainder. Example: requested 8 with delivered 3 gives a
                            ' pending quantity of 5.
                            Case Else
                                Using delivery As DataTable = connection.Consultar(StringDecoder.GetString(-943518200) & 202 & StringDecoder.GetString(-943493168) & CByte(3) & StringDecoder.GetString(-943717017) & CByte(2) & StringDecoder.GetString(-943493146) & contractConditionIndex & StringDecoder.GetString(-943493618) & appliedEventIndex & StringDecoder.GetString(-943518042) & serviceProductIndex & StringDecoder.GetString(-943518006) & CLng(service.Item(StringDecoder.GetString(-943656604))) & StringDecoder.GetString(-943517986), True)
                                    If Not delivery.Rows(0).IsNull(StringDecoder.GetString(-943517978)) Then
                                        delivered = CDec(delivery.Rows(0).Item(StringDecoder.GetString(-943519477)))
                                    End If

                                    If delivery.Rows(0).IsNull(StringDecoder.GetString(-943519477)) OrElse delivered < CDec(service.Item(StringDecoder.GetString(-943714849))) Then
                                        pending = 1
                                        quantity = quantity - delivered
                                    End If
                                End Using
                        End Select

                        If pending = 1 Then
                            Dim remissionDocument As DocumentEntryForm

                            ' A new form is opened only the first time a key appears. Later rows
                            ' with the same key reuse the stored form, so their lines end up in
                            ' one document.
                            If Not documents.Contains(StringDecoder.GetString(-943694192) & CStr(service.Item(StringDecoder.GetString(-943632159)))) Then
                                Dim documentFlow As clsLineaFlujoTrabajo = Nothing

                                ' Each new remission form gets its own workflow line built from
                                ' the event flow line's process index, but only when that flow
                                ' line exists and has a process. Otherwise the form receives
                                ' Nothing.
                                If flowLine IsNot Nothing AndAlso Not flowLine.SinProceso Then
                                    documentFlow = New clsLineaFlujoTrabajo(flowLine.IndiceProcesoLineaFlujoTrabajo, connection)
                                End If

                                If Not automatic Then
                                    ' The key value is passed negated as the record argument, both
                                    ' to OpenFormByName in manual mode and to Cargar in automatic
                                    ' mode.
                                    remissionDocument = DirectCast(AppGlobals.OpenFormByName(StringDecoder.GetString(-943717149), companyIndex, -CLng(service.Item(StringDecoder.GetString(-943632159))), 202, 0, clientIndex, 0, dcTipoObjeto.Ninguno, documentFlow, ownerForm, onSaved, Nothing, False, 0, 0, 0), DocumentEntryForm)
                                Else
                                    remissionDocument = New DocumentEntryForm
                                    remissionDocument.DocumentoEnlace = True
                                    remissionDocument.Cargar(-CLng(service.Item(StringDecoder.GetString(-943632159))), companyIndex, 202, 0, clientIndex, 0, dcTipoObjeto.Ninguno, documentFlow)
                                End If

                                ' If the form could not be opened or has already been disposed,
                                ' control jumps to CancelarEvento. That runs the event statement,
                                ' clears the collection and skips the finishing loop; the method
                                ' still returns True.
                                If remissionDocument Is Nothing OrElse remissionDocument.IsDisposed Then
                                    remissionDocument = Nothing
                                    GoTo CancelarEvento
                                End If

                                ' The document currency index is set to 0 and the payment method
                                ' is copied from the event.
                                remissionDocument.GetCurrencyDisplayControl().IndiceMoneda(0) = 0
                                remissionDocument.GetPaymentMethodControl().IndiceFormaPago = paymentMethodIndex

                                ' A caller-supplied address overrides the row. Otherwise the key
                                ' column value is used as the address index.
                                If addressIndex > 0 Then
                                    remissionDocument.GetCustomerCodeControl().IndiceDireccion = addressIndex
                                Else
                                    remissionDocument.GetCustomerCodeControl().IndiceDireccion = CLng(service.Item(StringDecoder.GetString(-943632159)))
                                End If

                                ' A caller-supplied button value and text override the row's own
                                ' columns for the first button's Tag and Text.
                                If buttonValue > 0 Then
                                    remissionDocument.GetButton01().Tag = buttonValue
                                    remissionDocument.GetButton01().Text = buttonText
                                Else
                                    remissionDocument.GetButton01().Tag = CLng(service.Item(StringDecoder.GetString(-943686522)))
                                    remissionDocument.GetButton01().Text = CStr(service.Item(StringDecoder.GetString(-943628824)))
                                End If

                                ' Grid loading for the new form opens here. The finishing loop
                                ' closes it with SetGridState(False, True).
                                remissionDocument.SetGridState(True, True)
                                documents.Add(remissionDocument, StringDecoder.GetString(-943694192) & CStr(service.Item(StringDecoder.GetString(-943632159))))
                            Else
                                remissionDocument = DirectCast(documents(StringDecoder.GetString(-943694192) & CStr(service.Item(StringDecoder.GetString(-943632159)))), DocumentEntryForm)
                            End If

                            ' The input box text is reassigned for every pending row, including
                            ' rows whose form was reused.
                            remissionDocument.GetInputBox().Text = inputText

                            ' The line's product index is looked up from the row's product column
                            ' through BuscarIndiceIndiceProducto. The quantity passed is the
                            ' pending quantity worked out above.
                            Dim consumableLine As Captura.capLinea = remissionDocument.CargarLinea(AppGlobals.Variables.BuscarIndiceIndiceProducto(connection, CLng(service.Item(StringDecoder.GetString(-943716875)))), CLng(service.Item(StringDecoder.GetString(-943634451))), quantity, Nothing, True, CLng(service.Item(StringDecoder.GetString(-943700982))), False, -1)
                            Dim consumableItem As celPartida = CType(consumableLine.Objeto, celPartida)

                            ' Supplied consumables carry no charge. The item price is 0 and the
                            ' line's price cell is also set to zero below.
                            consumableItem.Precio = 0
                            consumableItem.IndiceCondicionContrato = contractConditionIndex
                            consumableItem.IndiceServicioNumeroSerie = CLng(service.Item(StringDecoder.GetString(-943656604)))
                            consumableItem.IndiceEventoAplicado = appliedEventIndex
                            consumableItem.TipoContador = CLng(service.Item(StringDecoder.GetString(-943698694)))

                            ' With a volume group the volume is taken from the group's default
                            ' property using the row id. That lookup raises an exception if the id
                            ' was never added with AddVolume. Without a group the volume is
                            ' computed by AnalizarPromedio at the server time read at the start of
                            ' the method.
                            If volumes IsNot Nothing Then
                                consumableItem.Volumen = volumes(CLng(service.Item(StringDecoder.GetString(-943717056))))
                            Else
                                consumableItem.Volumen = connection.AnalizarPromedio(CLng(service.Item(StringDecoder.GetString(-943698694))), CLng(service.Item(StringDecoder.GetString(-943656604))), serverTime, contractConditionIndex, CLng(service.Item(StringDecoder.GetString(-943716875))), serviceProductIndex)
                            End If

                            ' CantidadMaxima is set to the same pending quantity that was loaded
                            ' onto the line.
                            consumableItem.CantidadMaxima = quantity
                            consumableLine.Valor(StringDecoder.GetString(-943655350)) = Decimal.Zero
                            ' The comment cell joins the row's description and two more row
                            ' columns between fixed texts. The caller's notes are added after a
                            ' separator only when the notes are not empty.
                            consumableLine.Valor(StringDecoder.GetString(-943654078)) = CStr(service.Item(StringDecoder.GetString(-943631694))) & StringDecoder.GetString(-943493614) & CStr(service.Item(StringDecoder.GetString(-943704707))) & StringDecoder.GetString(-943493595) & CStr(service.Item(StringDecoder.GetString(-943704674))) & CStr(IIf(notes.Length > 0, StringDecoder.GetString(-943707007) & notes, String.Empty))

                            remissionDocument.RecalculateLineTaxes(consumableLine.Index)

                            ' Only manual forms have their line cells refreshed; automatic forms
                            ' are never shown.
                            If Not automatic Then
                                remissionDocument.RefreshLineCells(consumableLine)
                            End If

                            consumableLine = Nothing
                        End If
                    Next

                    ' Each collected form is finished in the same way. Automatic forms are
                    ' validated, saved with the process line index and disposed; manual forms show
                    ' their block and get one column made editable for the user. DarFoco is called
                    ' in both modes.
                    For Each pendingDocument As DocumentEntryForm In documents
                        pendingDocument.SubTipoObjeto = dcSubTipoObjeto.SurtidoConsumible
                        pendingDocument.SetGridState(False, True)
                        pendingDocument.ObtenerFichas().BotonModificando(1) = True
                        pendingDocument.GetPersonalControl().IndicePersonal = personnelIndex

                        If automatic Then
                            If pendingDocument.ValidateDocument(1, errorMessage) = 0 Then
                                If resetSubLine Then
                                    pendingDocument.LineaFlujoTrabajo.IndiceSubLinea = 0
                                End If
                                pendingDocument.GuardarDocumento(processLineIndex)
                            End If
                            pendingDocument.Dispose()
                        Else
                            If resetSubLine Then
                                pendingDocument.LineaFlujoTrabajo.IndiceSubLinea = 0
                            End If
                            pendingDocument.GetCapturaControl().MostrarBloque()
                            pendingDocument.GetCapturaControl().ColumnaEditable(StringDecoder.GetString(-943640565)) = Captura.celEditable.Editable
                        End If

                        AppGlobals.Functions.DarFoco(pendingDocument, False)
                    Next

                    ' The message and the cancel statement are skipped unless no form was created
                    ' and the call is manual. An automatic run with no pending rows therefore only
                    ' clears the collection.
                    If Not (documents.Count = 0 And Not automatic) Then GoTo LimpiarDocumentos

                    ' Message reference 24 is shown, and control then falls through into
                    ' CancelarEvento.
                    MsgBox(AppGlobals.Languages.MensajePantallaReferencia(StringDecoder.GetString(-943574408), StringDecoder.GetString(-943717423), 24, String.Empty),
                           MsgBoxStyle.Information, StringDecoder.GetString(-943712925))
CancelarEvento:
                    ' Reached after the no-pending message or from a failed form open. It runs a
                    ' statement with the event index appended.
                    connection.Ejecutar(StringDecoder.GetString(-943493580) & eventIndex, False)
LimpiarDocumentos:
                    ' Clear only removes the collection's references. Manual forms stay open for
                    ' the user.
                    documents.Clear()
                End Using

        End Select

        ' currencyControl is created only in the service branch, so in the remission branch it is
        ' still Nothing here.
        If currencyControl IsNot Nothing Then
            currencyControl.Dispose()
            currencyControl = Nothing
        End If

        Return True

    End Function

    ''' <summary>
    ''' Builds one text entry per serial row of the contract condition, with a separator between
    ''' entries, and returns the serial row count through ByRef serialCount. Example: two rows give
    ''' "entry1 + separator + entry2" and serialCount 2. An empty result gives an empty text and 0.
    ''' </summary>
    Private Function BuildSerialDescription(ByVal companyIndex As Long, ByVal contractConditionIndex As Long, ByRef serialCount As Integer, ByVal connection As clsConexion) As String

        Dim description As String

        Using serials As DataTable = connection.Consultar(StringDecoder.GetString(-943499204) & contractConditionIndex, True)
            description = String.Empty

            For Each serial As DataRow In serials.Rows
                If description.Length > 0 Then
                    description &= StringDecoder.GetString(-943493527)
                End If

                ' Each entry uses the same prefix texts as the per-serial detail built in
                ' AddConsumableLines: two row columns followed by a value passed through
                ' LicenseManager.DecodeCipherText.
                description = description & StringDecoder.GetString(-943498450) & CStr(serial.Item(StringDecoder.GetString(-943704674))) & StringDecoder.GetString(-943498433) & CStr(serial.Item(StringDecoder.GetString(-943704707))) & StringDecoder.GetString(-943498420) & LicenseManager.DecodeCipherText(CStr(serial.Item(StringDecoder.GetString(-943631203))))
            Next

            serialCount = serials.Rows.Count
            Return description
        End Using

    End Function

    ''' <summary>
    ''' Collects final counters from this event's readings and initial counters from the previous
    ''' event's readings, or from contract defaults when those are missing, into
    ''' celNumeroSerieServicio objects keyed by serial. It then adds yield lines to the document for
    ''' each product of the contract condition. Returns False as soon as a product code is unknown,
    ''' and True otherwise.
    ''' </summary>
    Private Function AddConsumableLines(ByVal companyIndex As Long, ByVal document As DocumentEntryForm, ByVal eventIndex As Long, ByVal contractConditionIndex As Long, ByVal countSerials As Byte, ByRef serialCount As Integer,
                                        ByVal serviceIndex As Long, ByVal eventType As srTipoEvento, ByVal connection As clsConexion, ByVal eventCurrency As ocxMostrarMoneda, ByVal documentCurrency As ocxMostrarMoneda, ByRef linesAdded As Byte) As Boolean

        Dim serials As New Collection
        Dim previousEvent As Long = 0

        ' The previous event is found by company, event type, contract condition, service and the
        ' current event index, which is passed twice. The first row's id becomes previousEvent,
        ' which stays 0 when no row is returned.
        Using lastEvent As DataTable = connection.Consultar(StringDecoder.GetString(-943493534) & companyIndex & StringDecoder.GetString(-943612427) & CByte(eventType) & StringDecoder.GetString(-943680313) & contractConditionIndex & StringDecoder.GetString(-943494890) & serviceIndex & StringDecoder.GetString(-943494840) & eventIndex & StringDecoder.GetString(-943691746) & eventIndex & StringDecoder.GetString(-943494756), True)
            If lastEvent.Rows.Count > 0 Then
                previousEvent = CLng(lastEvent.Rows(0).Item(StringDecoder.GetString(-943717056)))
            End If
        End Using

        ' This query reads the current event's readings, filtered with the literals 7, 602 and 1.
        ' With no readings the method returns True at once, leaving linesAdded and serialCount
        ' unchanged.
        Using readings As DataTable = connection.Consultar(StringDecoder.GetString(-943494696) & eventIndex & StringDecoder.GetString(-943690920) & CByte(7) & StringDecoder.GetString(-943709555) & 602 & StringDecoder.GetString(-943494340) & CByte(1) & StringDecoder.GetString(-943629866), True)

            If readings.Rows.Count = 0 Then
                Return True
            End If

            ' When serials are counted, serialCount restarts at 0 and is increased once per
            ' distinct serial. Example: readings for serial A with two counters and serial B with
            ' one counter give 3 rows and serialCount 2.
            If countSerials = 1 Then
                serialCount = 0
            End If

            For Each reading As DataRow In readings.Rows
                Dim serial As celNumeroSerieServicio

                ' The serial id with a fixed prefix is the collection key, so repeated readings
                ' for one serial update the same object.
                If Not serials.Contains(StringDecoder.GetString(-943694192) & CStr(reading.Item(StringDecoder.GetString(-943652213)))) Then
                    serial = New celNumeroSerieServicio(CLng(reading.Item(StringDecoder.GetString(-943652213))), CStr(reading.Item(StringDecoder.GetString(-943704707))), CStr(reading.Item(StringDecoder.GetString(-943704674))))
                    serials.Add(serial, StringDecoder.GetString(-943694192) & CStr(reading.Item(StringDecoder.GetString(-943652213))))

                    If countSerials = 1 Then
                        serialCount += 1
                    End If
                Else
                    serial = DirectCast(serials(StringDecoder.GetString(-943694192) & CStr(reading.Item(StringDecoder.GetString(-943652213)))), celNumeroSerieServicio)
                End If

                ' Sucursal and FechaF are overwritten on every reading, so the last row of a
                ' serial decides them. AgregarContadorF records the final counter for that row's
                ' counter type.
                serial.Sucursal = LicenseManager.DecodeCipherText(CStr(reading.Item(StringDecoder.GetString(-943631203))))
                serial.FechaF = CDate(reading.Item(StringDecoder.GetString(-943494333)))
                serial.AgregarContadorF(CLng(reading.Item(StringDecoder.GetString(-943691503))), CDec(reading.Item(StringDecoder.GetString(-943525229))), CLng(reading.Item(StringDecoder.GetString(-943494316))), CDate(reading.Item(StringDecoder.GetString(-943494333))))
            Next
        End Using

        ' Initial counters are taken from the previous event only when one exists. A previous
        ' reading is applied only to serials that also appear in the current event's readings.
        Using previousReadings As DataTable = connection.Consultar(StringDecoder.GetString(-943494277) & previousEvent & StringDecoder.GetString(-943690920) & CByte(7) & StringDecoder.GetString(-943709555) & 602 & StringDecoder.GetString(-943494340) & CByte(1) & StringDecoder.GetString(-943629866), True)
            If previousReadings.Rows.Count > 0 And previousEvent > 0 Then
                For Each reading As DataRow In previousReadings.Rows
                    If serials.Contains(StringDecoder.GetString(-943694192) & CStr(reading.Item(StringDecoder.GetString(-943652213)))) Then
                        Dim previousSerial As celNumeroSerieServicio = DirectCast(serials(StringDecoder.GetString(-943694192) & CStr(reading.Item(StringDecoder.GetString(-943652213)))), celNumeroSerieServicio)
                        previousSerial.AgregarContadorI(CLng(reading.Item(StringDecoder.GetString(-943691503))), CDec(reading.Item(StringDecoder.GetString(-943525229))), CLng(reading.Item(StringDecoder.GetString(-943494316))), CDate(reading.Item(StringDecoder.GetString(-943494333))))
                        previousSerial.FechaI = CDate(reading.Item(StringDecoder.GetString(-943494333)))
                    End If
                Next

                ' The statement linking the previous event to the current one runs only inside
                ' this If, that is, only when previous readings were found.
                connection.Ejecutar(StringDecoder.GetString(-943494574) & previousEvent & StringDecoder.GetString(-943703865) & eventIndex & StringDecoder.GetString(-943703518), False)
            End If
        End Using

        ' For serials still without an initial counter, the contract condition's starting values
        ' are added with a zero id and Date.MinValue as both the counter date and FechaI.
        ' ContieneContadorI is then set to False explicitly.
        Using initialCounters As DataTable = connection.Consultar(StringDecoder.GetString(-943494543) & contractConditionIndex, True)
            For Each counter As DataRow In initialCounters.Rows
                If serials.Contains(StringDecoder.GetString(-943694192) & CStr(counter.Item(StringDecoder.GetString(-943716875)))) Then
                    Dim initialSerial As celNumeroSerieServicio = DirectCast(serials(StringDecoder.GetString(-943694192) & CStr(counter.Item(StringDecoder.GetString(-943716875)))), celNumeroSerieServicio)

                    If Not initialSerial.ContieneContadorI Then
                        initialSerial.AgregarContadorI(CLng(counter.Item(StringDecoder.GetString(-943700982))), CDec(counter.Item(StringDecoder.GetString(-943717850))), 0, Date.MinValue)
                        initialSerial.FechaI = Date.MinValue
                        initialSerial.ContieneContadorI = False
                    End If
                End If
            Next
        End Using

        ' The contract condition's products drive the lines. countSerials picks between one line
        ' per product with summed yields and one line per serial within each product.
        Using products As DataTable = connection.Consultar(StringDecoder.GetString(-943494455) & contractConditionIndex & StringDecoder.GetString(-943483511), True)

            If countSerials = 0 Then

                For Each product As DataRow In products.Rows
                    ' An unknown product code shows message reference 13, with a placeholder
                    ' replaced by the product's name column, and stops with False.
                    Dim productIndex As Long = AppGlobals.Variables.BuscarCodigoProducto(connection, companyIndex, CStr(product.Item(StringDecoder.GetString(-943692269))))

                    If productIndex = 0 Then
                        MsgBox(AppGlobals.Languages.MensajePantallaReferencia(StringDecoder.GetString(-943717432), StringDecoder.GetString(-943717423), 13, String.Empty).Replace(StringDecoder.GetString(-943704606), CStr(product.Item(StringDecoder.GetString(-943691464)))),
                               MsgBoxStyle.Information, StringDecoder.GetString(-943712925))
                        Return False
                    End If

                    Dim totalYield As Decimal = 0
                    Dim detail As String = String.Empty

                    For Each serial As celNumeroSerieServicio In serials
                        ' Rendimiento is called through AppGlobals.Connection rather than the
                        ' connection parameter. A result of -1 or less leaves that serial out of
                        ' both the total and the detail text.
                        Dim serialYield As Decimal = serial.Rendimiento(AppGlobals.Connection, CLng(product.Item(StringDecoder.GetString(-943716875))))

                        If serialYield > -1 Then
                            totalYield = totalYield + serialYield

                            If detail.Length > 0 Then
                                detail &= StringDecoder.GetString(-943493527)
                            End If

                            detail = detail & StringDecoder.GetString(-943498450) & serial.Modelo & StringDecoder.GetString(-943498433) & serial.NumeroSerie & StringDecoder.GetString(-943498420) & serial.Sucursal &
                                StringDecoder.GetString(-943483464) & AppGlobals.Functions.Formato(serial.ContI(CLng(product.Item(StringDecoder.GetString(-943716875)))), tvTipoCampo.Numero, 0, True, False) &
                                StringDecoder.GetString(-943483444) & AppGlobals.Functions.Formato(serial.ContF(CLng(product.Item(StringDecoder.GetString(-943716875)))), tvTipoCampo.Numero, 0, True, False) &
                                StringDecoder.GetString(-943483428) & AppGlobals.Functions.Formato(serialYield, tvTipoCampo.Numero, 0, True, False)
                        End If
                    Next

                    ' remaining is the summed yield minus the product's allowance column. Example:
                    ' yields of 1200 and 800 against an allowance of 1500 leave 500, which becomes
                    ' a priced line with quantity 500. With an allowance of 2500, remaining is
                    ' -500 and no line is added, unless the grid is still empty.
                    Dim remaining As Decimal = totalYield - CDec(product.Item(StringDecoder.GetString(-943715989)))
                    ' In this aggregated mode the flag is set for every product that reaches this
                    ' point, whether or not any serial returned a yield.
                    linesAdded = 1

                    Dim captureLine As Captura.capLinea = Nothing

                    ' A line is loaded when there is excess yield or when the grid has no lines
                    ' yet. In the second case the line receives the non-positive remaining as its
                    ' quantity and a zero price cell.
                    If remaining > 0 Or document.GetCapturaControl().TotalLineas() = 0 Then
                        captureLine = document.CargarLinea(productIndex, 0, remaining, Nothing, True, 0, False, -1)

                        Dim lineItem As celPartida = CType(captureLine.Objeto, celPartida)
                        ' The price uses the same conversion as the service line: product price ×
                        ' event rate / document rate. The line is tied to the current event index,
                        ' whereas the service line uses the applied event index.
                        lineItem.Precio = CDec(product.Item(StringDecoder.GetString(-943714845))) * eventCurrency.TipoCambio / documentCurrency.TipoCambio
                        lineItem.IndiceCondicionContrato = contractConditionIndex
                        lineItem.IndiceEventoAplicado = eventIndex

                        If remaining > 0 Then
                            captureLine.Valor(StringDecoder.GetString(-943655350)) = CDec(product.Item(StringDecoder.GetString(-943714845))) * eventCurrency.TipoCambio / documentCurrency.TipoCambio
                        Else
                            captureLine.Valor(StringDecoder.GetString(-943655350)) = Decimal.Zero
                        End If

                        ' The total yield is appended to the line description. When the allowance
                        ' is positive, the allowance and the remaining amount are appended as
                        ' well.
                        captureLine.Valor(StringDecoder.GetString(-943661157)) = CStr(captureLine.Valor(StringDecoder.GetString(-943661157))) & StringDecoder.GetString(-943483423) & AppGlobals.Functions.Formato(totalYield, tvTipoCampo.Numero, 0, True, False)

                        If CLng(product.Item(StringDecoder.GetString(-943715989))) > 0 Then
                            captureLine.Valor(StringDecoder.GetString(-943661157)) = CStr(captureLine.Valor(StringDecoder.GetString(-943661157))) & StringDecoder.GetString(-943483901) & AppGlobals.Functions.Formato(product.Item(StringDecoder.GetString(-943715989)), tvTipoCampo.Numero, 0, True, False) & StringDecoder.GetString(-943483885) & AppGlobals.Functions.Formato(remaining, tvTipoCampo.Numero, 0, True, False)
                        End If

                        captureLine.Valor(StringDecoder.GetString(-943654078)) = detail
                        document.RecalculateLineTaxes(captureLine.Index)
                    Else
                        captureLine = DirectCast(document.GetCapturaControl().Lineas(1), Captura.capLinea)

                        Dim productNote As String = String.Empty

                        ' The note is built from a product column read through
                        ' AppGlobals.Connection, the serial detail text and the total yield, and
                        ' the allowance is added when it is positive.
                        Using productInfo As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943483868) & productIndex, True)
                            With productInfo.Rows(0)
                                productNote = productNote & StringDecoder.GetString(-943483765) & CStr(.Item(StringDecoder.GetString(-943717029))) & StringDecoder.GetString(-943718069) & detail & StringDecoder.GetString(-943483423) & AppGlobals.Functions.Formato(totalYield, tvTipoCampo.Numero, 0, True, False)
                            End With
                        End Using

                        If CLng(product.Item(StringDecoder.GetString(-943715989))) > 0 Then
                            productNote = productNote & StringDecoder.GetString(-943483901) & AppGlobals.Functions.Formato(product.Item(StringDecoder.GetString(-943715989)), tvTipoCampo.Numero, 0, True, False)
                        End If

                        ' A separator is added only when the comment already has text, so the
                        ' first note starts the comment cleanly. A closing text ends every note.
                        If CStr(captureLine.Valor(StringDecoder.GetString(-943654078))).Length > 0 Then
                            captureLine.Valor(StringDecoder.GetString(-943654078)) = CStr(captureLine.Valor(StringDecoder.GetString(-943654078))) & StringDecoder.GetString(-943712813)
                        End If

                        captureLine.Valor(StringDecoder.GetString(-943654078)) = CStr(captureLine.Valor(StringDecoder.GetString(-943654078))) & productNote & StringDecoder.GetString(-943483760)
                    End If

                    captureLine = Nothing
                Next

            Else

                ' In per-serial mode each serial with a yield is compared against the allowance on
                ' its own. linesAdded is set only when a serial produced a yield.
                For Each product As DataRow In products.Rows
                    Dim productIndex As Long = AppGlobals.Variables.BuscarCodigoProducto(connection, companyIndex, CStr(product.Item(StringDecoder.GetString(-943692269))))

                    If productIndex = 0 Then
                        MsgBox(AppGlobals.Languages.MensajePantallaReferencia(StringDecoder.GetString(-943717432), StringDecoder.GetString(-943717423), 13, String.Empty).Replace(StringDecoder.GetString(-943704606), CStr(product.Item(StringDecoder.GetString(-943691464)))),
                               MsgBoxStyle.Information, StringDecoder.GetString(-943712925))
                        Return False
                    End If

                    For Each serial As celNumeroSerieServicio In serials
                        Dim serialYield As Decimal = serial.Rendimiento(AppGlobals.Connection, CLng(product.Item(StringDecoder.GetString(-943716875))))

                        If serialYield > -1 Then
                            Dim yieldValue As Decimal = serialYield
                            Dim remaining As Decimal = yieldValue - CDec(product.Item(StringDecoder.GetString(-943715989)))
                            linesAdded = 1

                            Dim captureLine As Captura.capLinea = Nothing

                            If remaining > 0 Or document.GetCapturaControl().TotalLineas() = 0 Then
                                captureLine = document.CargarLinea(productIndex, 0, remaining, Nothing, True, 0, False, -1)

                                Dim lineItem As celPartida = CType(captureLine.Objeto, celPartida)
                                lineItem.Precio = CDec(product.Item(StringDecoder.GetString(-943714845))) * eventCurrency.TipoCambio / documentCurrency.TipoCambio
                                lineItem.IndiceCondicionContrato = contractConditionIndex
                                lineItem.IndiceEventoAplicado = eventIndex

                                If remaining > 0 Then
                                    captureLine.Valor(StringDecoder.GetString(-943655350)) = CDec(product.Item(StringDecoder.GetString(-943714845))) * eventCurrency.TipoCambio / documentCurrency.TipoCambio
                                Else
                                    captureLine.Valor(StringDecoder.GetString(-943655350)) = 0
                                End If

                                ' The line description gains the serial's model, serial number and
                                ' branch, and the comment cell holds the initial counter, final
                                ' counter and yield.
                                captureLine.Valor(StringDecoder.GetString(-943661157)) = CStr(captureLine.Valor(StringDecoder.GetString(-943661157))) & StringDecoder.GetString(-943704689) & serial.Modelo & StringDecoder.GetString(-943498433) & serial.NumeroSerie & StringDecoder.GetString(-943498420) & serial.Sucursal

                                Dim counterText As String = StringDecoder.GetString(-943483734) & AppGlobals.Functions.Formato(serial.ContI(CLng(product.Item(StringDecoder.GetString(-943716875)))), tvTipoCampo.Numero, 0, True, False) &
                                    StringDecoder.GetString(-943483444) & AppGlobals.Functions.Formato(serial.ContF(CLng(product.Item(StringDecoder.GetString(-943716875)))), tvTipoCampo.Numero, 0, True, False) &
                                    StringDecoder.GetString(-943483428) & AppGlobals.Functions.Formato(serialYield, tvTipoCampo.Numero, 0, True, False)

                                If CLng(product.Item(StringDecoder.GetString(-943715989))) > 0 Then
                                    counterText = counterText & StringDecoder.GetString(-943483901) & AppGlobals.Functions.Formato(product.Item(StringDecoder.GetString(-943715989)), tvTipoCampo.Numero, 0, True, False) & StringDecoder.GetString(-943483885) & AppGlobals.Functions.Formato(remaining, tvTipoCampo.Numero, 0, True, False)
                                End If

                                captureLine.Valor(StringDecoder.GetString(-943654078)) = counterText
                                document.RecalculateLineTaxes(captureLine.Index)
                            Else
                                ' As in aggregated mode, this branch needs the grid to already
                                ' contain a line, which the surrounding condition ensures.
                                captureLine = DirectCast(document.GetCapturaControl().Lineas(1), Captura.capLinea)

                                Dim counterNote As String = StringDecoder.GetString(-943483734) & AppGlobals.Functions.Formato(serial.ContI(CLng(product.Item(StringDecoder.GetString(-943716875)))), tvTipoCampo.Numero, 0, True, False) &
                                    StringDecoder.GetString(-943483444) & AppGlobals.Functions.Formato(serial.ContF(CLng(product.Item(StringDecoder.GetString(-943716875)))), tvTipoCampo.Numero, 0, True, False) &
                                    StringDecoder.GetString(-943483428) & AppGlobals.Functions.Formato(serialYield, tvTipoCampo.Numero, 0, True, False)

                                If CLng(product.Item(StringDecoder.GetString(-943715989))) > 0 Then
                                    counterNote = counterNote & StringDecoder.GetString(-943483901) & AppGlobals.Functions.Formato(product.Item(StringDecoder.GetString(-943715989)), tvTipoCampo.Numero, 0, True, False)
                                End If

                                Dim productNote As String = String.Empty

                                Using productInfo As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943483868) & productIndex, True)
                                    With productInfo.Rows(0)
                                        productNote = productNote & StringDecoder.GetString(-943483765) & CStr(.Item(StringDecoder.GetString(-943717029)))
                                        productNote = productNote & StringDecoder.GetString(-943704689) & serial.Modelo & StringDecoder.GetString(-943498433) & serial.NumeroSerie & StringDecoder.GetString(-943498420) & serial.Sucursal & StringDecoder.GetString(-943718069) & counterNote
                                    End With
                                End Using

                                If CStr(captureLine.Valor(StringDecoder.GetString(-943654078))).Length > 0 Then
                                    captureLine.Valor(StringDecoder.GetString(-943654078)) = CStr(captureLine.Valor(StringDecoder.GetString(-943654078))) & StringDecoder.GetString(-943712813)
                                End If

                                captureLine.Valor(StringDecoder.GetString(-943654078)) = CStr(captureLine.Valor(StringDecoder.GetString(-943654078))) & productNote & StringDecoder.GetString(-943483760)
                            End If

                            captureLine = Nothing
                        End If
                    Next
                Next

            End If

        End Using

        ' The serial objects are disposed from the last key to the first, and each is removed by
        ' its 1-based position until the collection is empty.
        Do While serials.Count > 0
            DirectCast(serials(serials.Count), celNumeroSerieServicio).Dispose()
            serials.Remove(serials.Count)
        Loop

        serials = Nothing

        Return True

    End Function

    ''' <summary>
    ''' Creates a ticket row for the event and one counter-reading row per serial of its contract
    ''' condition, starts and advances a workflow line for the ticket, and marks the applied event
    ''' as done, removing it from the agenda. The ticket form is opened only for manual calls that
    ''' ask for it.
    ''' </summary>
    Public Sub CreateWorkflowDocument(ByVal companyIndex As Long, ByVal eventIndex As Long, ByVal onSaved As Fenleza.frmDatos.GuardadoHandler, ByVal automatic As Boolean, ByVal openDocument As Boolean, ByVal connection As clsConexion)

        Dim eventAddressIndex As Long
        Dim description As String = Nothing
        Dim eventDate As Date
        Dim includeConsumables As Byte
        Dim eventType As srTipoEvento
        Dim customerIndex As Long
        Dim rangeStart, counterLimit As Integer
        Dim appliedEventIndex As Long
        Dim contractConditionIndex As Long
        Dim serviceIndex As Long
        Dim ticketTypeIndex As Long
        Dim assignedIndex As Long
        Dim settleContract As Byte
        Dim flowLine As clsLineaFlujoTrabajo = Nothing
        Dim workflow As clsLineaFlujoTrabajo
        Dim documentCode As Long
        Dim documentIndex As Long
        Dim folioIndex As Long
        Dim serialCode As Long
        Dim serialFolioIndex As Long
        Dim readingIndex As Long
        Dim serverTime As Date

        ' The event row must exist, because Rows(0) is read directly. The flow line is handled as
        ' in ProcessEventDocument, but no caller-supplied line is considered.
        Using events As DataTable = connection.Consultar(StringDecoder.GetString(-943483715) & eventIndex, True)
            With events.Rows(0)
                eventAddressIndex = .Item(StringDecoder.GetString(-943483247))
                description = .Item(StringDecoder.GetString(-943631694))
                eventDate = .Item(StringDecoder.GetString(-943718184))
                includeConsumables = .Item(StringDecoder.GetString(-943496313))
                eventType = CByte(.Item(StringDecoder.GetString(-943717029)))
                customerIndex = .Item(StringDecoder.GetString(-943616018))
                rangeStart = .Item(StringDecoder.GetString(-943715301))
                counterLimit = .Item(StringDecoder.GetString(-943483205))
                appliedEventIndex = .Item(StringDecoder.GetString(-943496701))
                contractConditionIndex = .Item(StringDecoder.GetString(-943526781))
                serviceIndex = .Item(StringDecoder.GetString(-943513859))
                ticketTypeIndex = .Item(StringDecoder.GetString(-943483188))
                assignedIndex = .Item(StringDecoder.GetString(-943631673))

                If .IsNull(StringDecoder.GetString(-943496660)) Then
                    flowLine = Nothing
                Else
                    flowLine = New clsLineaFlujoTrabajo(CLng(.Item(StringDecoder.GetString(-943616171))), CLng(.Item(StringDecoder.GetString(-943496660))), dcTipoObjeto.ProcesoServicio, connection)
                    If flowLine.SinProceso Then
                        flowLine.Dispose()
                        flowLine = Nothing
                    End If
                End If
            End With
        End Using

        Using contract As DataTable = connection.Consultar(StringDecoder.GetString(-943483179) & customerIndex, True)
            settleContract = contract.Rows(0).Item(StringDecoder.GetString(-943637230))
        End Using

        ' Without an event flow line, a new workflow line is built from the company, ticket type
        ' and customer. Otherwise it is built from the flow line's process and advanced to a
        ' ticket-service document.
        If flowLine Is Nothing Then
            workflow = New clsLineaFlujoTrabajo(companyIndex, ticketTypeIndex, dcTipoObjeto.TicketServicio, customerIndex, connection)
        Else
            workflow = New clsLineaFlujoTrabajo(flowLine.IndiceProcesoLineaFlujoTrabajo, connection)
            workflow.AvanzarDocumento(ticketTypeIndex, dcTipoObjeto.TicketServicio)
        End If

        ' This statement is matched by the one run after the applied event is saved. Each Exit Sub
        ' below runs that closing statement before returning.
        connection.Ejecutar(StringDecoder.GetString(-943703920), False)

        ' The next code is the value returned by CodigoEntidad plus one. The same code is used for
        ' the ticket row and later for GuardarPaso.
        documentCode = connection.CodigoEntidad(dcTipoObjeto.TicketServicio, companyIndex, False, String.Empty, String.Empty, folioIndex, Nothing, 0) + 1

        If documentCode = -1 Then
            connection.Ejecutar(StringDecoder.GetString(-943708796), False)
            Exit Sub
        End If

        ' GuardarCodigoEntidad rejecting a code makes the loop try the next one. Example: if code
        ' 41 is already taken, 42 is tried, and so on until one is accepted.
        While Not connection.GuardarCodigoEntidad(dcTipoObjeto.TicketServicio, companyIndex, String.Empty, documentCode)
            documentCode += 1
        End While

        ' The editable table gets a new row, and ValoresPredeterminados fills its defaults before
        ' the explicit values below, so the explicit assignments override those defaults.
        Using documents As DataTable = connection.Consultar(StringDecoder.GetString(-943628891), StringDecoder.GetString(-943681577), True, True)

            Dim row As DataRow = documents.NewRow
            documents.Rows.Add(row)

            connection.ValoresPredeterminados(documents, row)

            row.Item(StringDecoder.GetString(-943717296)) = companyIndex
            row.Item(StringDecoder.GetString(-943716875)) = customerIndex
            row.Item(StringDecoder.GetString(-943700982)) = AppGlobals.Variables.MostrarIndiceDireccionFiscal(connection, customerIndex)
            row.Item(StringDecoder.GetString(-943717850)) = dcTipoObjeto.TicketServicio
            row.Item(StringDecoder.GetString(-943715989)) = String.Empty
            row.Item(StringDecoder.GetString(-943715995)) = documentCode
            row.Item(StringDecoder.GetString(-943714849)) = dcTipoObjeto.FichaIdentificacion
            row.Item(StringDecoder.GetString(-943714839)) = description
            row.Item(StringDecoder.GetString(-943665329)) = LicenseManager.CurrentUser.ID
            row.Item(StringDecoder.GetString(-943704649)) = LicenseManager.CurrentUser.Nombre
            row.Item(StringDecoder.GetString(-943656568)) = ticketTypeIndex
            row.Item(StringDecoder.GetString(-943687729)) = dcEstadoDocumento.Autorizado
            row.Item(StringDecoder.GetString(-943687676)) = folioIndex
            row.Item(StringDecoder.GetString(-943699603)) = appliedEventIndex
            row.Item(StringDecoder.GetString(-943699609)) = contractConditionIndex

            ' Both service event types map to EventoServicio. An event type outside the four
            ' listed cases leaves the subtype column at its default.
            Select Case eventType
                Case srTipoEvento.Preventivo
                    row.Item(StringDecoder.GetString(-943706931)) = dcSubTipoObjeto.EventoPreventivo
                Case srTipoEvento.Correctivo
                    row.Item(StringDecoder.GetString(-943706931)) = dcSubTipoObjeto.EventoCorrectivo
                Case srTipoEvento.ServicioTecnico
                    row.Item(StringDecoder.GetString(-943706931)) = dcSubTipoObjeto.EventoServicio
                Case srTipoEvento.ServicioPublico
                    row.Item(StringDecoder.GetString(-943706931)) = dcSubTipoObjeto.EventoServicio
            End Select

            ' The row id is read only after Guardar, because that call is what provides the value
            ' read into documentIndex.
            connection.Guardar(StringDecoder.GetString(-943681577), True)

            documentIndex = row.Item(StringDecoder.GetString(-943717056))

        End Using

        Using serials As DataTable = connection.Consultar(StringDecoder.GetString(-943484662) & contractConditionIndex, True)

            For Each serial As DataRow In serials.Rows

                ' Each serial reserves its own reading code with the same reserve-and-retry
                ' pattern as the ticket. Unlike the ticket check, this check stops on any negative
                ' value.
                serialCode = connection.CodigoEntidad(dcTipoObjeto.LecturaContador, companyIndex, False, String.Empty, String.Empty, serialFolioIndex, Nothing, 0) + 1

                If serialCode < 0 Then
                    connection.Ejecutar(StringDecoder.GetString(-943708796), False)
                    Exit Sub
                End If

                While Not connection.GuardarCodigoEntidad(dcTipoObjeto.LecturaContador, companyIndex, String.Empty, serialCode)
                    serialCode += 1
                End While

                Using readings As DataTable = connection.Consultar(StringDecoder.GetString(-943628891), StringDecoder.GetString(-943681577), True, True)

                    Dim reading As DataRow = readings.NewRow
                    readings.Rows.Add(reading)

                    connection.ValoresPredeterminados(readings, reading)

                    reading.Item(StringDecoder.GetString(-943717296)) = companyIndex
                    reading.Item(StringDecoder.GetString(-943716875)) = customerIndex
                    reading.Item(StringDecoder.GetString(-943700982)) = CLng(serial.Item(StringDecoder.GetString(-943717558)))
                    reading.Item(StringDecoder.GetString(-943717850)) = dcTipoObjeto.LecturaContador
                    reading.Item(StringDecoder.GetString(-943715989)) = String.Empty
                    reading.Item(StringDecoder.GetString(-943715995)) = serialCode
                    reading.Item(StringDecoder.GetString(-943714849)) = dcTipoObjeto.FichaIdentificacion
                    reading.Item(StringDecoder.GetString(-943714839)) = description
                    reading.Item(StringDecoder.GetString(-943714825)) = eventDate
                    reading.Item(StringDecoder.GetString(-943715327)) = eventDate.Date
                    reading.Item(StringDecoder.GetString(-943715301)) = AppGlobals.FormatDateText(eventDate)
                    reading.Item(StringDecoder.GetString(-943665329)) = LicenseManager.CurrentUser.ID
                    reading.Item(StringDecoder.GetString(-943704649)) = LicenseManager.CurrentUser.Nombre

                    ' The reading's address is chosen in order: the serial's own column when
                    ' positive, then the event address when positive, then a second serial column.
                    If CLng(serial.Item(StringDecoder.GetString(-943484419))) > 0 Then
                        reading.Item(StringDecoder.GetString(-943700673)) = CLng(serial.Item(StringDecoder.GetString(-943484419)))
                    ElseIf eventAddressIndex > 0 Then
                        reading.Item(StringDecoder.GetString(-943700673)) = eventAddressIndex
                    Else
                        reading.Item(StringDecoder.GetString(-943700673)) = CLng(serial.Item(StringDecoder.GetString(-943484922)))
                    End If

                    reading.Item(StringDecoder.GetString(-943689321)) = CLng(serial.Item(StringDecoder.GetString(-943686522)))
                    reading.Item(StringDecoder.GetString(-943716319)) = CStr(serial.Item(StringDecoder.GetString(-943628837)))
                    reading.Item(StringDecoder.GetString(-943715876)) = CStr(serial.Item(StringDecoder.GetString(-943628824)))
                    reading.Item(StringDecoder.GetString(-943656568)) = ticketTypeIndex
                    reading.Item(StringDecoder.GetString(-943656548)) = documentIndex
                    reading.Item(StringDecoder.GetString(-943640443)) = CLng(serial.Item(StringDecoder.GetString(-943717056)))
                    reading.Item(StringDecoder.GetString(-943640437)) = CLng(serial.Item(StringDecoder.GetString(-943662848)))
                    reading.Item(StringDecoder.GetString(-943687729)) = dcEstadoDocumento.Activo
                    reading.Item(StringDecoder.GetString(-943699599)) = assignedIndex
                    reading.Item(StringDecoder.GetString(-943694233)) = CStr(serial.Item(StringDecoder.GetString(-943686483)))
                    reading.Item(StringDecoder.GetString(-943699129)) = documentIndex
                    reading.Item(StringDecoder.GetString(-943665947)) = dcTipoObjeto.TicketServicio
                    reading.Item(StringDecoder.GetString(-943687676)) = serialFolioIndex
                    reading.Item(StringDecoder.GetString(-943699603)) = appliedEventIndex
                    reading.Item(StringDecoder.GetString(-943699609)) = contractConditionIndex

                    Select Case eventType
                        Case srTipoEvento.Preventivo
                            reading.Item(StringDecoder.GetString(-943706931)) = dcSubTipoObjeto.EventoPreventivo
                        Case srTipoEvento.Correctivo
                            reading.Item(StringDecoder.GetString(-943706931)) = dcSubTipoObjeto.EventoCorrectivo
                        Case srTipoEvento.ServicioTecnico
                            reading.Item(StringDecoder.GetString(-943706931)) = dcSubTipoObjeto.EventoServicio
                        Case srTipoEvento.ServicioPublico
                            reading.Item(StringDecoder.GetString(-943706931)) = dcSubTipoObjeto.EventoServicio
                    End Select

                    ' The reading is saved once without the final flag so that its id becomes
                    ' available, the id is copied into another column, and the row is saved again
                    ' with the flag set.
                    connection.Guardar(StringDecoder.GetString(-943681577), False)
                    readingIndex = reading.Item(StringDecoder.GetString(-943717056))
                    reading.Item(StringDecoder.GetString(-943640417)) = readingIndex
                    connection.Guardar(StringDecoder.GetString(-943681577), True)

                    reading = Nothing

                End Using

            Next

        End Using

        ' The server time is read after all rows are written. It is used for the workflow step and
        ' the applied event's timestamps.
        serverTime = connection.HoraServidor

        workflow.IndiceCliente = customerIndex
        workflow.IndiceDocumentoModelo = documentIndex
        workflow.IndiceProcesoLineaFlujoTrabajoInicioDocumentoModelo = 0
        ' The step is recorded as Iniciado for the new ticket and its code. The link statement,
        ' the print task and AvanzarProceso follow in that order.
        workflow.GuardarPaso(documentIndex, serverTime, LicenseManager.CurrentUser.ID, flEstadoPaso.Iniciado, 1, documentCode, True, False, 0, True, False, True)

        connection.Ejecutar(StringDecoder.GetString(-943638069) & workflow.IndiceLineaFlujoTrabajo & StringDecoder.GetString(-943703865) & documentIndex & StringDecoder.GetString(-943703518), False)

        workflow.CrearTareaImpresion()
        workflow.AvanzarProceso(True, serverTime, False, 0, False, False)

        ' The applied event row gets a status column set to 1, the server time, its date and its
        ' formatted text. Its agenda entry is deleted before the row is saved.
        Using appliedEvents As DataTable = connection.Consultar(StringDecoder.GetString(-943484894) & appliedEventIndex, StringDecoder.GetString(-943522141), True, True)
            With appliedEvents.Rows(0)
                .Item(StringDecoder.GetString(-943714825)) = 1
                .Item(StringDecoder.GetString(-943714845)) = serverTime
                .Item(StringDecoder.GetString(-943717442)) = serverTime.Date
                .Item(StringDecoder.GetString(-943714819)) = AppGlobals.FormatDateText(serverTime)
                connection.BorrarAgenda(appliedEventIndex, dcTipoObjeto.AgendaServicio)
            End With
            connection.Guardar(StringDecoder.GetString(-943522141), True)
        End Using

        connection.Ejecutar(StringDecoder.GetString(-943708796), False)

        ' The ticket form is opened only for manual calls that ask for it, and it is given no
        ' workflow line or owner.
        If Not automatic And openDocument Then
            AppGlobals.OpenFormByName(StringDecoder.GetString(-943717178), companyIndex, documentIndex, 0, customerIndex, 0, 0, dcTipoObjeto.Ninguno, Nothing, Nothing, Nothing, Nothing, False, 0, 0, 0)
        End If

    End Sub

    ''' <summary>
    ''' The new event number is the last stored number plus one, or 1 when there is none, raised to
    ''' minimumNumber if it is lower. Examples: last number 7 with minimum 3 gives 8; no rows with
    ''' minimum 5 gives 5. Returns the id assigned when the row is saved.
    ''' </summary>
    Public Function InsertEventRecord(ByVal companyIndex As Long, ByVal serviceIndex As Long, ByVal contractConditionIndex As Long, ByVal eventType As srTipoEvento, ByVal minimumNumber As Integer, ByVal connection As clsConexion) As Long

        Dim eventNumber As Integer

        Using events As DataTable = connection.Consultar(StringDecoder.GetString(-943513865) & serviceIndex & StringDecoder.GetString(-943484829), StringDecoder.GetString(-943484770), True, True)

            If events.Rows.Count > 0 Then
                eventNumber = CInt(events.Rows(0).Item(StringDecoder.GetString(-943715301))) + 1
            Else
                eventNumber = 1
            End If

            If eventNumber < minimumNumber Then eventNumber = minimumNumber

            Dim row As DataRow = events.NewRow()
            events.Rows.Add(row)

            connection.ValoresPredeterminados(events, row)

            row.Item(StringDecoder.GetString(-943717296)) = companyIndex
            row.Item(StringDecoder.GetString(-943717029)) = eventType
            row.Item(StringDecoder.GetString(-943700982)) = contractConditionIndex
            row.Item(StringDecoder.GetString(-943513859)) = serviceIndex
            row.Item(StringDecoder.GetString(-943715301)) = eventNumber
            row.Item(StringDecoder.GetString(-943704759)) = 0
            row.Item(StringDecoder.GetString(-943703114)) = 0

            connection.Guardar(StringDecoder.GetString(-943484770), True)

            InsertEventRecord = row.Item(StringDecoder.GetString(-943717056))

        End Using

    End Function

    ''' <summary>
    ''' Groups counter averages by contract condition and then raises one automatic event per group.
    ''' For each serial and counter type, matching service rows are averaged with AnalizarPromedio,
    ''' and an average that reaches the row's threshold is stored in the group. Example: threshold
    ''' 5000 with average 5200 is stored, 4800 is not, and a threshold of 0 never qualifies.
    ''' </summary>
    Public Sub ProcessServiceReadings(ByVal companyIndex As Long, ByVal serials As Collection, ByVal connection As clsConexion)

        If serials.Count = 0 Then Exit Sub

        Dim volumeSets As New Collection

        For Each serial As celNumeroSerieServicio In serials

            ' The query combines the literals 6, 21 and 116 with the serial's counter date,
            ' contract condition and serial index. Rows are then matched to counter types in
            ' memory with DataTable.Select.
            Using services As DataTable = connection.Consultar(StringDecoder.GetString(-943484766) & CByte(6) & StringDecoder.GetString(-943484011) & CByte(21) & StringDecoder.GetString(-943483975) & AppGlobals.Functions.FechaMySQL(serial.FechaContador, True) & StringDecoder.GetString(-943484405) & 116 & StringDecoder.GetString(-943517759) & serial.IndiceCondicionContrato & StringDecoder.GetString(-943517724) & serial.IndiceNumeroSerie, True)

                For Each counterType As Long In serial.TipoContador

                    Dim matches As DataRow() = services.Select(StringDecoder.GetString(-943484324) & counterType)

                    If matches.Length > 0 Then

                        For Each service As DataRow In matches

                            Dim productIndex As Long = 0

                            If Not service.IsNull(StringDecoder.GetString(-943660715)) Then
                                productIndex = CLng(service.Item(StringDecoder.GetString(-943660715)))
                            Else
                                productIndex = CLng(service.Item(StringDecoder.GetString(-943716875)))
                            End If

                            Dim average As Decimal = connection.AnalizarPromedio(counterType, serial.IndiceNumeroSerie, serial.FechaContador, serial.IndiceCondicionContrato, CLng(service.Item(StringDecoder.GetString(-943716875))), productIndex)

                            If average >= CDec(service.Item(StringDecoder.GetString(-943714825))) And average > 0 And CDec(service.Item(StringDecoder.GetString(-943714825))) > 0 Then

                                Dim volumeSet As VolumeGroup = Nothing

                                ' The group key is the contract condition as text. The first
                                ' qualifying row sets the group's service index, event type and
                                ' subtype, and later rows only add volumes.
                                If Not volumeSets.Contains(CStr(serial.IndiceCondicionContrato)) Then
                                    volumeSet = New VolumeGroup

                                    With volumeSet
                                        ._contractCondition = serial.IndiceCondicionContrato
                                        ._serviceIndex = CLng(service.Item(StringDecoder.GetString(-943717296)))
                                        ._eventType = CByte(service.Item(StringDecoder.GetString(-943559649)))
                                        ._subType = CInt(service.Item(StringDecoder.GetString(-943484309)))
                                    End With

                                    volumeSets.Add(volumeSet, CStr(serial.IndiceCondicionContrato))
                                Else
                                    volumeSet = DirectCast(volumeSets(CStr(serial.IndiceCondicionContrato)), VolumeGroup)
                                End If

                                ' The row id is the volume key, and ProcessEventDocument later
                                ' reads the volume back with that same id.
                                volumeSet.AddVolume(CLng(service.Item(StringDecoder.GetString(-943717056))), average)

                            End If

                        Next

                    End If

                Next

            End Using

        Next

        ' Each group becomes a new event through InsertEventRecord, with the group's subtype as
        ' the minimum event number. That event is processed automatically with resetSubLine set
        ' and the group's volumes, and the Boolean result is not used.
        For Each volumeSet As VolumeGroup In volumeSets
            ProcessEventDocument(companyIndex, InsertEventRecord(companyIndex, volumeSet._serviceIndex, volumeSet._contractCondition, volumeSet._eventType, volumeSet._subType, connection), Nothing, True, Nothing, True, volumeSet, 0, Nothing, connection, String.Empty, String.Empty, 0, 0, String.Empty)
        Next

    End Sub

    ''' <summary>
    ''' Writes a ticket for the given items, registers or updates a service record for each
    ''' serialized equipment entry, and writes one reading row per service line and per workflow
    ''' step row. Then it starts the workflow line, and for provider steps it creates a provider
    ''' event. The ticket type comes from the first item of the 1-based collection, so items must
    ''' not be empty.
    ''' </summary>
    Public Sub CreateServiceDocument(ByVal companyIndex As Long, ByVal customerIndex As Long, ByVal addressIndex As Long,
                                     ByVal items As Collection, ByVal replacedSerialIndex As Long, ByVal workflowLine As clsLineaFlujoTrabajo, ByVal connection As clsConexion)

        Dim ticketTypeIndex As Long = CType(items(1), celPartida).IndiceTipoTicket
        Dim documentIndex As Long = 0
        Dim subType As dcSubTipoObjeto = dcSubTipoObjeto.Ninguno
        Dim folioText As String = String.Empty
        Dim serverTime As Date
        Dim previousDocument As Long = 0
        Dim providerIndex As Long
        Dim settleContract As Byte
        Dim workflow As clsLineaFlujoTrabajo
        Dim documentCode As Long
        Dim folioIndex As Long
        Dim readingCode As Long
        Dim readingFolioIndex As Long
        Dim readingIndex As Long

        serverTime = connection.HoraServidor

        Using contract As DataTable = connection.Consultar(StringDecoder.GetString(-943483179) & customerIndex, True)
            settleContract = contract.Rows(0).Item(StringDecoder.GetString(-943637230))
        End Using

        If workflowLine Is Nothing Then
            workflow = New clsLineaFlujoTrabajo(companyIndex, ticketTypeIndex, dcTipoObjeto.TicketServicio, customerIndex, connection)
        Else
            workflow = New clsLineaFlujoTrabajo(workflowLine.IndiceProcesoLineaFlujoTrabajo, connection)
            workflow.AvanzarDocumento(ticketTypeIndex, dcTipoObjeto.TicketServicio)
        End If

        ' When the step row's flag equals 1, the ticket becomes a provider service. The provider
        ' row supplies the folio text, the provider index and a previous document index, and is
        ' queried with the literal 601.
        Using steps As DataTable = connection.Consultar(StringDecoder.GetString(-943484299) & workflow.IndicePasoFlujoTrabajo, True)
            With steps.Rows(0)
                If CByte(.Item(StringDecoder.GetString(-943716869))) = 1 Then
                    subType = dcSubTipoObjeto.ServicioProveedor

                    Using provider As DataTable = connection.Consultar(StringDecoder.GetString(-943631555) & workflow.IndiceFlujoTrabajo & StringDecoder.GetString(-943709555) & 601, True)
                        With provider.Rows(0)
                            folioText = .Item(StringDecoder.GetString(-943715989))
                            providerIndex = .Item(StringDecoder.GetString(-943700982))
                            previousDocument = .Item(StringDecoder.GetString(-943717056))
                        End With
                    End Using
                End If
            End With
        End Using

        ' Provider tickets get code 0 and reserve nothing. Other tickets exit before anything is
        ' written when the incremented code is -1, and otherwise reserve a code with the retry
        ' loop.
        documentCode = connection.CodigoEntidad(dcTipoObjeto.TicketServicio, companyIndex, False, String.Empty, folioText, folioIndex, Nothing, 0) + 1

        If subType = dcSubTipoObjeto.ServicioProveedor Then
            documentCode = 0
        Else
            If documentCode = -1 Then Exit Sub
            While Not connection.GuardarCodigoEntidad(dcTipoObjeto.TicketServicio, companyIndex, folioText, documentCode)
                documentCode += 1
            End While
        End If

        Using documents As DataTable = connection.Consultar(StringDecoder.GetString(-943628891), StringDecoder.GetString(-943681577), True, True)

            Dim row As DataRow = documents.NewRow
            documents.Rows.Add(row)

            connection.ValoresPredeterminados(documents, row)

            row.Item(StringDecoder.GetString(-943717296)) = companyIndex
            row.Item(StringDecoder.GetString(-943716875)) = customerIndex
            row.Item(StringDecoder.GetString(-943700982)) = addressIndex
            row.Item(StringDecoder.GetString(-943717850)) = dcTipoObjeto.TicketServicio
            row.Item(StringDecoder.GetString(-943715989)) = folioText
            row.Item(StringDecoder.GetString(-943715995)) = documentCode
            row.Item(StringDecoder.GetString(-943714849)) = dcTipoObjeto.FichaIdentificacion
            ' The description is a fixed prefix followed by the agenda label of the caller's
            ' workflow line when one is given, or of the newly built line otherwise.
            row.Item(StringDecoder.GetString(-943714839)) = StringDecoder.GetString(-943484246) & If(workflowLine IsNot Nothing, workflowLine, workflow).EtiquetaAgenda
            row.Item(StringDecoder.GetString(-943665329)) = LicenseManager.CurrentUser.ID
            row.Item(StringDecoder.GetString(-943704649)) = LicenseManager.CurrentUser.Nombre
            row.Item(StringDecoder.GetString(-943656568)) = ticketTypeIndex
            row.Item(StringDecoder.GetString(-943687729)) = dcEstadoDocumento.Autorizado
            row.Item(StringDecoder.GetString(-943687676)) = folioIndex
            row.Item(StringDecoder.GetString(-943706931)) = subType
            row.Item(StringDecoder.GetString(-943630505)) = previousDocument

            connection.Guardar(StringDecoder.GetString(-943681577), True)

            documentIndex = row.Item(StringDecoder.GetString(-943717056))

        End Using

        Dim lines As New Collection

        ' Serialized equipment with a model becomes one ServiceLineData per serial-lot entry
        ' through EnsureServiceRecord. Any other item becomes a ServiceLineData with zero service,
        ' contract and address indexes.
        For Each item As celPartida In items
            If item.TipoProducto = dcTipoObjeto.Equipo And item.ManejaNumeroSerie = 1 And item.IndiceModelo > 0 Then
                For Each lot As celSerieLotePedimento In item.ColeccionSerieLotePedimento
                    lines.Add(EnsureServiceRecord(companyIndex, addressIndex, customerIndex, lot.NumeroSerie, item.IndiceModelo, replacedSerialIndex, item.Comentarios, Nothing, connection))
                Next
            Else
                lines.Add(New ServiceLineData(0, 0, 0, item.IndiceModelo, item.Comentarios))
            End If
        Next

        ' One reading is written for every pair of service line and step row. Example: 2 lines and
        ' 3 step rows give 6 readings, each assigned to its step row's index column. The query
        ' uses the literals 11 and 16.
        Using stepRows As DataTable = connection.Consultar(StringDecoder.GetString(-943638058) & workflow.IndicePasoFlujoTrabajo & StringDecoder.GetString(-943670263) & 11 & StringDecoder.GetString(-943708889) & 16 & StringDecoder.GetString(-943660922) & CByte(16) & StringDecoder.GetString(-943660867), True)

            For Each lineData As ServiceLineData In lines

                For Each stepRow As DataRow In stepRows.Rows

                    readingCode = connection.CodigoEntidad(dcTipoObjeto.LecturaContador, companyIndex, False, String.Empty, String.Empty, readingFolioIndex, Nothing, 0) + 1

                    ' A negative reading code ends the method at once, leaving the rows already
                    ' saved in place and without saving the workflow step.
                    If readingCode < 0 Then Exit Sub

                    While Not connection.GuardarCodigoEntidad(dcTipoObjeto.LecturaContador, companyIndex, String.Empty, readingCode)
                        readingCode += 1
                    End While

                    Using readings As DataTable = connection.Consultar(StringDecoder.GetString(-943628891), StringDecoder.GetString(-943681577), True, True)

                        Dim reading As DataRow = readings.NewRow
                        readings.Rows.Add(reading)

                        connection.ValoresPredeterminados(readings, reading)

                        reading.Item(StringDecoder.GetString(-943717296)) = companyIndex
                        reading.Item(StringDecoder.GetString(-943716875)) = customerIndex
                        reading.Item(StringDecoder.GetString(-943700982)) = addressIndex
                        reading.Item(StringDecoder.GetString(-943717850)) = dcTipoObjeto.LecturaContador
                        reading.Item(StringDecoder.GetString(-943715989)) = String.Empty
                        reading.Item(StringDecoder.GetString(-943715995)) = readingCode
                        reading.Item(StringDecoder.GetString(-943714849)) = dcTipoObjeto.FichaIdentificacion
                        reading.Item(StringDecoder.GetString(-943714839)) = lineData.Comentarios
                        reading.Item(StringDecoder.GetString(-943665329)) = LicenseManager.CurrentUser.ID
                        reading.Item(StringDecoder.GetString(-943704649)) = LicenseManager.CurrentUser.Nombre
                        reading.Item(StringDecoder.GetString(-943700673)) = lineData.IndiceDireccion
                        reading.Item(StringDecoder.GetString(-943656568)) = ticketTypeIndex
                        reading.Item(StringDecoder.GetString(-943656548)) = documentIndex
                        reading.Item(StringDecoder.GetString(-943640443)) = lineData.IndiceServicio
                        reading.Item(StringDecoder.GetString(-943640437)) = lineData.IndiceModelo
                        reading.Item(StringDecoder.GetString(-943687729)) = dcEstadoDocumento.Activo
                        reading.Item(StringDecoder.GetString(-943699599)) = CLng(stepRow.Item(StringDecoder.GetString(-943716875)))
                        reading.Item(StringDecoder.GetString(-943699129)) = documentIndex
                        reading.Item(StringDecoder.GetString(-943665947)) = dcTipoObjeto.TicketServicio
                        reading.Item(StringDecoder.GetString(-943687676)) = readingFolioIndex
                        reading.Item(StringDecoder.GetString(-943699609)) = lineData.IndiceContrato
                        reading.Item(StringDecoder.GetString(-943706931)) = subType

                        connection.Guardar(StringDecoder.GetString(-943681577), False)
                        readingIndex = reading.Item(StringDecoder.GetString(-943717056))
                        reading.Item(StringDecoder.GetString(-943640417)) = readingIndex
                        connection.Guardar(StringDecoder.GetString(-943681577), True)

                        reading = Nothing

                    End Using

                Next

            Next

        End Using

        lines.Clear()

        workflow.IndiceCliente = customerIndex
        workflow.IndiceDocumentoModelo = documentIndex
        workflow.IndiceProcesoLineaFlujoTrabajoInicioDocumentoModelo = 0
        ' Compared with CreateWorkflowDocument, this call passes False instead of True in the
        ' tenth argument. The print task is created here before the link statement runs.
        workflow.GuardarPaso(documentIndex, serverTime, LicenseManager.CurrentUser.ID, flEstadoPaso.Iniciado, 1, documentCode, True, False, 0, False, False, True)

        workflow.CrearTareaImpresion()

        connection.Ejecutar(StringDecoder.GetString(-943638069) & workflow.IndiceLineaFlujoTrabajo & StringDecoder.GetString(-943703865) & documentIndex & StringDecoder.GetString(-943703518), False)

        workflow.AvanzarProceso(True, serverTime, False, 0, False, False)

        ' Only provider tickets create a provider service event, through AppGlobals.Connection,
        ' using the provider index read from the step.
        If subType = dcSubTipoObjeto.ServicioProveedor Then
            AppGlobals.Connection.CrearEventoProveedorServicio(documentIndex, dcTipoObjeto.TicketServicio, providerIndex, srTipoProceso.Servicio, acTipoActividad.Ninguna, String.Empty)
        End If

    End Sub

    ''' <summary>
    ''' Finds the service record for an uppercased serial number within the company, or creates it,
    ''' and sets it to the given model, address, customer and active status. A new record gets
    ''' counter rows and may take over a replaced serial's contract. A history row is written for
    ''' new records and for records whose address or customer changed. The returned address index is
    ''' 0 for new records.
    ''' </summary>
    Friend Function EnsureServiceRecord(ByVal companyIndex As Long, ByRef addressIndex As Long, ByVal customerIndex As Long, ByVal serialNumber As String,
                                        ByVal modelIndex As Long, ByVal replacedSerialIndex As Long, ByVal comments As String, ByVal specialSerials() As String, ByVal connection As clsConexion) As ServiceLineData

        Dim isNew As Boolean = False
        Dim createHistory As Boolean
        Dim serviceIndex As Long
        Dim contractIndex As Long
        Dim serviceAddressIndex As Long
        Dim hasFolio As Boolean
        Dim folio As String = Nothing
        Dim folioPrefix As String

        createHistory = False

        ' Uppercasing comes first so that the lookup and the stored serial use the same case.
        serialNumber = serialNumber.ToUpper

        ' Backslashes are doubled before quotes, so a serial such as O'B\1 is sent as O''B\\1 and
        ' the quote escaping is not doubled again.
        Using services As DataTable = connection.Consultar(StringDecoder.GetString(-943484175) & companyIndex & StringDecoder.GetString(-943630059) & serialNumber.Replace("\", "\\").Replace("'", "''") & StringDecoder.GetString(-943481539), StringDecoder.GetString(-943481534), True, True)

            Dim row As DataRow = Nothing

            If services.Rows.Count = 0 Then
                hasFolio = False
                folio = String.Empty
                folioPrefix = String.Empty

                ' The folio stays empty unless hasFolio is True after this call, in which case the
                ' prefix becomes the folio.
                AppGlobals.Connection.CodigoEntidad(dcTipoObjeto.NumeroSerie, companyIndex, hasFolio, folioPrefix, String.Empty, 0, Nothing, 0)

                If hasFolio Then
                    folio = folioPrefix
                End If

                isNew = True
                createHistory = True

                row = services.NewRow
                services.Rows.Add(row)

                connection.ValoresPredeterminados(services, row)

                row.Item(StringDecoder.GetString(-943717296)) = companyIndex
                row.Item(StringDecoder.GetString(-943716409)) = serialNumber
                row.Item(StringDecoder.GetString(-943662848)) = modelIndex
                row.Item(StringDecoder.GetString(-943714849)) = srEstadoServicio.Activo
                row.Item(StringDecoder.GetString(-943717558)) = addressIndex
                row.Item(StringDecoder.GetString(-943703114)) = folio
                ' Val reads only the leading numeric part of the folio. Example: "00123" gives
                ' 123, while "A12" gives 0.
                row.Item(StringDecoder.GetString(-943636810)) = CLng(Val(folio))
                row.Item(StringDecoder.GetString(-943696601)) = 1
            Else
                row = services.Rows(0)

                Dim changed As Integer

                ' A history entry is needed only when the stored address or the stored customer
                ' differs from the values passed in.
                If CLng(row.Item(StringDecoder.GetString(-943717558))) = addressIndex AndAlso CLng(row.Item(StringDecoder.GetString(-943716875))) = customerIndex Then
                    changed = 0
                Else
                    changed = 1
                End If

                createHistory = CBool(changed)

                row.Item(StringDecoder.GetString(-943662848)) = modelIndex
                row.Item(StringDecoder.GetString(-943714849)) = srEstadoServicio.Activo
                row.Item(StringDecoder.GetString(-943717558)) = addressIndex
                serviceAddressIndex = CLng(row.Item(StringDecoder.GetString(-943703060)))
            End If

            ' The customer is set for both new and existing records before the single Guardar
            ' call, after which the id is read.
            row.Item(StringDecoder.GetString(-943716875)) = customerIndex

            connection.Guardar(StringDecoder.GetString(-943481534), True)
            serviceIndex = row.Item(StringDecoder.GetString(-943717056))

            row = Nothing

        End Using

        If isNew Then

            ' When a new serial replaces an older one, the older serial's contract is looked up,
            ' the new service is added to it with the contract's dates, and a second statement
            ' links the contract and the service. The contract's counter rows are then reset.
            If replacedSerialIndex > 0 Then
                Using previous As DataTable = connection.Consultar(StringDecoder.GetString(-943481499) & replacedSerialIndex & StringDecoder.GetString(-943481414), True)
                    If previous.Rows.Count > 0 Then
                        With previous.Rows(0)
                            contractIndex = CLng(.Item(StringDecoder.GetString(-943717056)))

                            connection.Ejecutar(StringDecoder.GetString(-943481384) & serviceIndex & StringDecoder.GetString(-943717017) & contractIndex & StringDecoder.GetString(-943717017) &
                                                AppGlobals.Functions.FechaHoraMySQL(CDate(.Item(StringDecoder.GetString(-943715989))), True) & StringDecoder.GetString(-943717017) &
                                                AppGlobals.Functions.FechaMySQL(CDate(.Item(StringDecoder.GetString(-943715989))), True) & StringDecoder.GetString(-943717017) &
                                                AppGlobals.Functions.FechaHoraMySQL(CDate(.Item(StringDecoder.GetString(-943714839))), True) & StringDecoder.GetString(-943717017) &
                                                AppGlobals.Functions.FechaMySQL(CDate(.Item(StringDecoder.GetString(-943714839))), True) & StringDecoder.GetString(-943481850) &
                                                AppGlobals.Functions.FechaHoraMySQL(CDate(.Item(StringDecoder.GetString(-943715989))), True) & StringDecoder.GetString(-943513616) &
                                                AppGlobals.Functions.FechaMySQL(CDate(.Item(StringDecoder.GetString(-943715989))), True) & StringDecoder.GetString(-943514111) &
                                                AppGlobals.Functions.FechaHoraMySQL(CDate(.Item(StringDecoder.GetString(-943714839))), True) & StringDecoder.GetString(-943514082) &
                                                AppGlobals.Functions.FechaMySQL(CDate(.Item(StringDecoder.GetString(-943714839))), True), False)

                            connection.Ejecutar(StringDecoder.GetString(-943481793) & contractIndex & StringDecoder.GetString(-943703865) & serviceIndex & StringDecoder.GetString(-943703518), False)

                            Using counterTypes As DataTable = connection.Consultar(StringDecoder.GetString(-943638238) & companyIndex & StringDecoder.GetString(-943593049), True)
                                Using counters As DataTable = connection.Consultar(StringDecoder.GetString(-943481766), StringDecoder.GetString(-943481744), True, True)

                                    For Each counterType As DataRow In counterTypes.Rows
                                        Dim counter As DataRow = Nothing

                                        ' The inner loop has no exit, so when several counter rows
                                        ' match a counter type, the last match is the one that
                                        ' gets reset.
                                        For Each existing As DataRow In counters.Rows
                                            If CLng(existing.Item(StringDecoder.GetString(-943700982))) = CLng(counterType.Item(StringDecoder.GetString(-943717056))) Then
                                                counter = existing
                                            End If
                                        Next

                                        If counter Is Nothing Then
                                            counter = counters.NewRow
                                            counters.Rows.Add(counter)
                                            counter.Item(StringDecoder.GetString(-943717296)) = contractIndex
                                            counter.Item(StringDecoder.GetString(-943716875)) = serviceIndex
                                            counter.Item(StringDecoder.GetString(-943700982)) = CLng(counterType.Item(StringDecoder.GetString(-943717056)))
                                        End If

                                        ' The value column is set to zero for both matched and
                                        ' newly added counter rows before the table is saved.
                                        counter.Item(StringDecoder.GetString(-943717850)) = Decimal.Zero
                                    Next

                                    connection.Guardar(StringDecoder.GetString(-943481744), True)

                                End Using
                            End Using
                        End With
                    End If
                End Using
            End If

            Using serials As DataTable = connection.Consultar(StringDecoder.GetString(-943636762) & serviceIndex, StringDecoder.GetString(-943481534), False, True)

                ' With special serials enabled and values supplied, one row is added per value
                ' greater than 0. Otherwise one row is added for every counter type of the
                ' company.
                If AppGlobals.Connection.SerieEspecial AndAlso specialSerials IsNot Nothing AndAlso specialSerials.Length > 0 Then
                    For Each serialValue As String In specialSerials
                        ' AndAlso keeps CLng from running on empty values. A value that is not
                        ' numeric still raises an exception in CLng.
                        If serialValue.Length > 0 AndAlso CLng(serialValue) > 0 Then
                            Dim newSerial As DataRow = serials.NewRow
                            serials.Rows.Add(newSerial)
                            newSerial.Item(StringDecoder.GetString(-943717296)) = serviceIndex
                            newSerial.Item(StringDecoder.GetString(-943716875)) = serialValue
                            newSerial = Nothing
                        End If
                    Next
                Else
                    Using counterTypes As DataTable = connection.Consultar(StringDecoder.GetString(-943638238) & companyIndex & StringDecoder.GetString(-943638181), True)
                        For Each counterType As DataRow In counterTypes.Rows
                            Dim newSerial As DataRow = serials.NewRow
                            serials.Rows.Add(newSerial)
                            newSerial.Item(StringDecoder.GetString(-943717296)) = serviceIndex
                            newSerial.Item(StringDecoder.GetString(-943716875)) = CLng(counterType.Item(StringDecoder.GetString(-943717056)))
                            newSerial = Nothing
                        Next
                    End Using
                End If

                connection.Guardar(StringDecoder.GetString(-943481534), True)

            End Using

        Else

            ' For an existing record, only the special values not already present are added, each
            ' checked with Select against the value. Empty values are skipped.
            If AppGlobals.Connection.SerieEspecial AndAlso specialSerials IsNot Nothing AndAlso specialSerials.Length > 0 Then
                Using serials As DataTable = connection.Consultar(StringDecoder.GetString(-943636762) & serviceIndex, StringDecoder.GetString(-943481534), False, True)

                    For Each serialValue As String In specialSerials
                        If serialValue.Length > 0 Then
                            Dim found As DataRow() = serials.Select(StringDecoder.GetString(-943692633) & serialValue)

                            If found.Length = 0 Then
                                Dim newSerial As DataRow = serials.NewRow
                                serials.Rows.Add(newSerial)
                                newSerial.Item(StringDecoder.GetString(-943717296)) = serviceIndex
                                newSerial.Item(StringDecoder.GetString(-943716875)) = serialValue
                                newSerial = Nothing
                            End If
                        End If
                    Next

                    connection.Guardar(StringDecoder.GetString(-943481534), True)

                End Using
            End If

            ' For an existing record, the contract is whichever contract condition
            ' IndiceCondicionContratoVigente reports as current, called with Date.MinValue for
            ' both date arguments.
            contractIndex = connection.IndiceCondicionContratoVigente(serviceIndex, Date.MinValue, Date.MinValue)

        End If

        ' The history row records the company, customer, service, address and contract.
        If createHistory Then
            Using history As DataTable = connection.Consultar(StringDecoder.GetString(-943636800), StringDecoder.GetString(-943481534), False, True)

                Dim entry As DataRow = history.NewRow
                history.Rows.Add(entry)

                connection.ValoresPredeterminados(history, entry)

                entry.Item(StringDecoder.GetString(-943717296)) = companyIndex
                entry.Item(StringDecoder.GetString(-943716875)) = customerIndex
                entry.Item(StringDecoder.GetString(-943700982)) = serviceIndex
                entry.Item(StringDecoder.GetString(-943698694)) = addressIndex
                entry.Item(StringDecoder.GetString(-943656578)) = contractIndex

                connection.Guardar(StringDecoder.GetString(-943481534), True)

                entry = Nothing

            End Using
        End If

        Return New ServiceLineData(serviceIndex, contractIndex, serviceAddressIndex, modelIndex, comments)

    End Function

    ''' <summary>
    ''' Holds, for one contract condition, the serial indexes in the order they were added together
    ''' with their volumes keyed by index text. ProcessServiceReadings sets the public fields, and
    ''' ProcessEventDocument reads the indexes and volumes back.
    ''' </summary>
    Public NotInheritable Class VolumeGroup
        Implements IDisposable

        Private _volumes As New Collection
        Public _contractCondition As Long
        Public _serialIndexes As Long() = New Long() {}
        Public _serviceIndex As Long
        Public _eventType As srTipoEvento
        Public _subType As Integer
        Private _disposed As Boolean = False

        Public Sub AddVolume(ByVal serialIndex As Long, ByVal volume As Decimal)
            ' The array grows by one element and the new index goes into the last slot. Example:
            ' an empty array becomes length 1 with the index at position 0.
            ReDim Preserve _serialIndexes(_serialIndexes.Length)
            _serialIndexes(_serialIndexes.Length - 1) = serialIndex
            ' Collection rejects a repeated key with an ArgumentException, so a given serial index
            ' can be added to a group only once.
            _volumes.Add(volume, CStr(serialIndex))
        End Sub

        ''' <summary>
        ''' The default property lets callers write group(serialIndex). An index that was never
        ''' added raises an exception from the Collection lookup.
        ''' </summary>
        Default Public ReadOnly Property Volumen(ByVal serialIndex As Long) As Decimal
            Get
                Return CDec(_volumes(CStr(serialIndex)))
            End Get
        End Property

        ''' <summary>
        ''' The volumes are cleared only on the first call, and later calls do nothing. The serial
        ''' index array is left as it is.
        ''' </summary>
        Protected Sub ReleaseResources(ByVal disposing As Boolean)
            If Not _disposed Then
                _volumes.Clear()
            End If
            _disposed = True
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            ReleaseResources(True)
            GC.SuppressFinalize(Me)
        End Sub

    End Class

    ''' <summary>
    ''' Carries the service, contract, address, model and comment values for one ticket line.
    ''' CreateServiceDocument copies these fields into its reading rows.
    ''' </summary>
    Friend Structure ServiceLineData

        Public IndiceServicio As Long
        Public IndiceContrato As Long
        Public IndiceDireccion As Long
        Public IndiceModelo As Long
        Public Comentarios As String

        Public Sub New(ByVal serviceIndex As Long, ByVal contractIndex As Long, ByVal addressIndex As Long, ByVal modelIndex As Long, ByVal comments As String)
            IndiceServicio = serviceIndex
            IndiceContrato = contractIndex
            IndiceDireccion = addressIndex
            IndiceModelo = modelIndex
            Comentarios = comments
        End Sub

    End Structure

End Module
