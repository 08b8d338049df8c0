' Saves an order or a quote from this form after checking its required data. Guardar first calls
' ValidateRequiredFields, then runs one fixed command before PersistDocument, a second one if
' PersistDocument returns False, and a third after it succeeds. PersistDocument writes the
' order-specific rows (orders only) and then a movement row and product lines shared by both
' types. It sets _documentId and IndiceDocumentoModelo, which Guardar then uses to update the
' open-entry list, the log and the trackers. Nuevo must stay True through PersistDocument, because
' it decides between inserting and updating, and Guardar clears it only afterwards.
Imports DrataLor.Estructuras

Partial Public Class frm_vnPresupuesto
    Inherits frmDatos

    ''' <summary>
    ''' Written into the movement row only when that row is created, so later saves leave the stored
    ''' value unchanged.
    ''' </summary>
    Private _agencyId As Long

    ''' <summary>
    ''' Like _agencyId, copied into the movement row only when a new row is created.
    ''' </summary>
    Private _documentSubType As dcSubTipoObjeto 'sub tipo del presupuesto
#Region "Ventana"
    Protected Overrides Function Guardar() As Boolean
        ' A new document whose first tab is not in edit mode has nothing to save, so Exit Function
        ' returns the Boolean default, False, and nothing is written.
        If Nuevo And Not ObtenerFichas().BotonModificando(1) Then Exit Function
        If Not ValidateRequiredFields(1) Then Exit Function

        ' The wait state turned on here is turned off on both the failure path and the success
        ' path below.
        Espera_Guardar(True)

        Global.Fenleza.AppGlobals.Connection.Ejecutar(StringDecoder.GetString(-943703920), False)
        If Not PersistDocument(1) Then
            Global.Fenleza.AppGlobals.Connection.Ejecutar(StringDecoder.GetString(-943712770), False)
            Espera_Guardar(False)
            Exit Function
        End If
        Global.Fenleza.AppGlobals.Connection.Ejecutar(StringDecoder.GetString(-943708796), False)

        ' Orders are identified by _documentId, the key of their order row, and quotes by
        ' IndiceDocumentoModelo, the key of their movement row, so each type reports a different
        ' key.
        Select Case _objectType
            Case dcTipoObjeto.Pedido
                Guardado(_documentId, Nuevo)
            Case dcTipoObjeto.Cotizacion
                Guardado(IndiceDocumentoModelo, Nuevo)
        End Select

        Espera_Guardar(False)
        ' Nuevo is cleared only here, after PersistDocument has used it to choose between
        ' inserting and updating rows.
        If Nuevo = True Then
            Nuevo = False
            LoadLines()
            Select Case _objectType
                Case dcTipoObjeto.Pedido
                    Indice = _documentId
                    ' Moves the form's open entry from IndiceOrigen to the newly created key, so
                    ' the entry now refers to the saved record and not to the placeholder it was
                    ' opened under.
                    Global.Fenleza.AppGlobals.MoveOpenEntry(IndiceOrigen, Me.Name, Empresa, _documentId, 0)
                    ' Only orders are logged, as Created on the first save and as Modified on
                    ' later saves. Quotes are not logged here.
                    Global.Fenleza.AppGlobals.Connection.GuardarBitacora(_objectType, Indice, 0, String.Empty, Empresa, grTipoBitacora.Creado)

                Case dcTipoObjeto.Cotizacion
                    Indice = IndiceDocumentoModelo
                    Global.Fenleza.AppGlobals.MoveOpenEntry(IndiceOrigen, Me.Name, Empresa, IndiceDocumentoModelo, 0)
            End Select
        Else
            Select Case _objectType
                Case dcTipoObjeto.Pedido
                    Global.Fenleza.AppGlobals.Connection.GuardarBitacora(_objectType, Indice, 0, String.Empty, Empresa, grTipoBitacora.Modificado)
            End Select
        End If

        Select Case _objectType
            Case dcTipoObjeto.Pedido
                ' Each document type disposes its own group of trackers by name.
                Global.Fenleza.AppGlobals.DisposeTrackersNamed(StringDecoder.GetString(-943667116))
            Case dcTipoObjeto.Cotizacion
                Global.Fenleza.AppGlobals.DisposeTrackersNamed(StringDecoder.GetString(-943708812))
        End Select

        ' Save mode and the edit flag are reset before Close, so the form is no longer in a
        ' modifying state when it closes. The base result becomes this method's result.
        MostrarGuardar(False)
        ObtenerFichas().BotonModificando(1) = False
        Close()
        Return MyBase.Guardar
    End Function
    ''' <summary>
    ''' Returns True at once when the given tab is not being modified. Otherwise it runs the checks
    ''' in a fixed order and stops at the first one that fails. A failure switches to the tab that
    ''' holds the problem, shows a message and usually focuses the control involved, so the first
    ''' failing check decides what the user sees.
    ''' </summary>
    Private Function ValidateRequiredFields(ByVal IndiceFicha As Long) As Boolean
        Dim Mensaje As String
        Dim CamposFaltantes As String
        If Not ObtenerFichas().BotonModificando(IndiceFicha) Then Return True
        Select Case IndiceFicha
            Case 1
                Select Case _objectType
                    Case dcTipoObjeto.Pedido, dcTipoObjeto.Cotizacion
                        ' The form's fields are checked against the rule set shared by orders and
                        ' quotes. vld tells which tab and which control to bring forward and
                        ' carries the error text.
                        Dim vld As ValidacionCampo = Global.Fenleza.AppGlobals.Connection.ValidarCamposVentana(Me, Campos, StringDecoder.GetString(-943654285), False)
                        If Not vld.Valido Then
                            ObtenerFichas().BotonSeleccionado(False, False) = vld.IndiceContenido
                            Mensaje = Global.Fenleza.AppGlobals.Variables.MostrarSistema(StringDecoder.GetString(-943667312), vld.MensajeError)
                            MsgBox(Mensaje, MsgBoxStyle.Information, StringDecoder.GetString(-943712925))
                            Global.Fenleza.AppGlobals.Functions.DarFoco(vld.Objeto, True)
                            Return False
                        End If

                        ' No entries in the history button list means there are no line panels to
                        ' save, so the user is sent to tab 2.
                        If GetHistoryInfo().TotalBotones = 0 Then
                            ObtenerFichas().BotonSeleccionado(False, False) = 2
                            Mensaje = Global.Fenleza.AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, StringDecoder.GetString(-943681577), 6, String.Empty)
                            MsgBox(Mensaje, MsgBoxStyle.Information, StringDecoder.GetString(-943712925))
                            Return False
                        End If
                        ' A currency index of 0 means no currency is selected.
                        If GetCurrencyDisplayControl().IndiceMoneda(Decimal.Zero) = 0 Then
                            ObtenerFichas().BotonSeleccionado(False, False) = 1
                            GetCurrencyDisplayControl().DarFoco()
                            Mensaje = Global.Fenleza.AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, StringDecoder.GetString(-943681577), 2, String.Empty)
                            MsgBox(Mensaje, MsgBoxStyle.Information, StringDecoder.GetString(-943712925))
                            Return False
                        End If
                End Select

                Select Case _objectType
                    Case dcTipoObjeto.Pedido
                        ' Only orders need a tax code, a second field-rule set, a document number
                        ' that is not already used and a date.
                        If GetTaxCatalog().CodigoFiscal.Length = 0 Then
                            ObtenerFichas().BotonSeleccionado(False, False) = 1
                            GetTaxCatalog().DarFoco(False)
                            Mensaje = Global.Fenleza.AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, StringDecoder.GetString(-943681577), 9, String.Empty)
                            MsgBox(Mensaje, MsgBoxStyle.Information, StringDecoder.GetString(-943712925))
                            Return False
                        End If

                        Dim vld As ValidacionCampo = Global.Fenleza.AppGlobals.Connection.ValidarCamposVentana(Me, Campos, StringDecoder.GetString(-943666786), False)
                        If Not vld.Valido Then
                            ObtenerFichas().BotonSeleccionado(False, False) = vld.IndiceContenido
                            Mensaje = Global.Fenleza.AppGlobals.Variables.MostrarSistema(StringDecoder.GetString(-943667312), vld.MensajeError)
                            MsgBox(Mensaje, MsgBoxStyle.Information, StringDecoder.GetString(-943712925))
                            Global.Fenleza.AppGlobals.Functions.DarFoco(vld.Objeto, True)
                            Return False
                        End If

                        ' Doubling each single quote keeps the typed text inside its quoted
                        ' literal in the lookup string, and the condition is joined to the
                        ' company. For example, O'Neil is sent as O''Neil.
                        If Global.Fenleza.AppGlobals.Connection.Duplicado(StringDecoder.GetString(-943628653) & GetDocumentTextBox().Text.Replace("'", "''") & StringDecoder.GetString(-943656950) & Empresa, _documentId) Then
                            ObtenerFichas().BotonSeleccionado(False, False) = 1
                            Global.Fenleza.AppGlobals.Functions.DarFoco(GetDocumentTextBox(), False)
                            Mensaje = Global.Fenleza.AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, StringDecoder.GetString(-943681577), 3, String.Empty)
                            MsgBox(Mensaje, MsgBoxStyle.Information, StringDecoder.GetString(-943712925))
                            Return False
                        End If

                        ' The date box stores its selected index in Tag. A Tag of 0, or Nothing,
                        ' which CLng also turns into 0, means no date was chosen.
                        If CLng(GetTextBoxDate().Tag) = 0 Then
                            ObtenerFichas().BotonSeleccionado(False, False) = 1
                            Global.Fenleza.AppGlobals.Functions.DarFoco(GetTextBoxDate(), False)
                            Mensaje = Global.Fenleza.AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, StringDecoder.GetString(-943681577), 7, String.Empty)
                            MsgBox(Mensaje, MsgBoxStyle.Information, StringDecoder.GetString(-943712925))
                            Return False
                        End If
                    Case dcTipoObjeto.Cotizacion
                        ' Quotes need a client and non-empty notes instead of the order-only
                        ' checks.
                        If GetClientCodeControl().IndiceCliente = 0 Then
                            ObtenerFichas().BotonSeleccionado(False, False) = 1
                            GetClientCodeControl().DarFoco()
                            Mensaje = Global.Fenleza.AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, StringDecoder.GetString(-943681577), 1, String.Empty)
                            MsgBox(Mensaje, MsgBoxStyle.Information, StringDecoder.GetString(-943712925))
                            Return False
                        End If
                        If GetTextBoxNotes().Text.Length = 0 Then
                            ObtenerFichas().BotonSeleccionado(False, False) = 1
                            Global.Fenleza.AppGlobals.Functions.DarFoco(GetTextBoxNotes(), True)
                            Mensaje = Global.Fenleza.AppGlobals.Variables.MostrarSistema(StringDecoder.GetString(-943667312), 2)
                            MsgBox(Mensaje, MsgBoxStyle.Information, StringDecoder.GetString(-943712925))
                            Return False
                        End If
                End Select

                ' Both document types need payment terms. An index of 0 means none is selected.
                If GetPaymentTermsControl().IndiceFormaPago = 0 Then
                    ObtenerFichas().BotonSeleccionado(False, False) = 1
                    GetPaymentTermsControl().DarFoco()
                    Mensaje = Global.Fenleza.AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, StringDecoder.GetString(-943681577), 4, String.Empty)
                    MsgBox(Mensaje, MsgBoxStyle.Information, StringDecoder.GetString(-943712925))
                    Return False
                End If

                ' Each history button names a ProductLinesControl in the actions panel. The first
                ' control whose own check fails stops the save, and that control shows its own
                ' message.
                For Each Boton As ButtonListPanel.ListButton In GetHistoryInfo()._buttons
                    If Not CType(GetPanelActions().Controls(Boton.ItemName), ProductLinesControl).ValidateBeforeSave() Then Return False
                Next

                CamposFaltantes = String.Empty
                ' Required-process fields are checked only for quotes that have a client and a
                ' workflow line.
                If GetClientCodeControl().IndiceCliente > 0 AndAlso LineaFlujoTrabajo IsNot Nothing Then

                    Select Case _objectType
                        Case dcTipoObjeto.Cotizacion
                            ' Loops until the client has no missing fields or the user stops
                            ' retrying. An empty result leaves through Exit Do. Otherwise a
                            ' missing-fields form is shown without blocking, this window is
                            ' disabled, and the loop pumps messages and sleeps until that form
                            ' closes.
                            Do
                                CamposFaltantes = Global.Fenleza.AppGlobals.Connection.ValidarCamposRequeridosProceso(Empresa, dcTipoObjeto.ENT_Cliente, LineaFlujoTrabajo.IndicePasoFlujoTrabajo, GetClientCodeControl().IndiceCliente, GetClientCodeControl().IndiceDireccion)
                                If CamposFaltantes.Length > 0 Then
                                    Using nCamposFaltantes As New frm_clCampoFaltante
                                        With nCamposFaltantes
                                            .Cargar(CamposFaltantes, GetClientCodeControl().IndiceCliente, Empresa, True)
                                            Global.Fenleza.AppGlobals.Functions.CentrarForma(Me, nCamposFaltantes)
                                            .ShowInTaskbar = False
                                            .Show(Me)

                                            GeneralHabilitado(False)
                                            While .Abierto
                                                Application.DoEvents()
                                                Threading.Thread.Sleep(Global.Fenleza.AppGlobals.PollIntervalMs)
                                            End While
                                            GeneralHabilitado(True)

                                            ' When the user asks to retry, Continue Do leaves the
                                            ' Using block, which disposes the form, and queries
                                            ' the missing fields again. Any other outcome returns
                                            ' False.
                                            If .Reintentar Then Continue Do
                                        End With
                                    End Using
                                    Return False
                                End If
                                Exit Do
                            Loop
                    End Select
                End If
        End Select
        Return True
    End Function
    ''' <summary>
    ''' Writes the rows for the given tab and returns True when that tab is not being modified. It
    ''' returns False only when a new quote's automatic folio is declined. The order rows, the
    ''' movement row and the product lines are saved in sequence, because each step reads back a key
    ''' that the next step needs.
    ''' </summary>
    Private Function PersistDocument(ByVal IndiceFicha As Long) As Boolean
        Dim wRow As DataRow
        Dim xfl As DataRow

        Dim wFecha As DateTime

        Dim IndiceEntidad As Long
        Dim TipoEntidad As dcTipoObjeto
        Dim Serie As String
        Dim Folio As Long
        Dim FechaDocumento As DateTime
        Dim IndiceFolio As Long
        Dim Consulta As String

        Dim Texto As TextBox
        Dim Valor As Object
        Dim Codigo As String
        Dim Total As String

        If Not ObtenerFichas().BotonModificando(IndiceFicha) Then Return True
        Select Case IndiceFicha
            Case 1
                ' Server time is used for every timestamp in this save, so the order row and the
                ' movement row carry the same instant.
                wFecha = Global.Fenleza.AppGlobals.Connection.HoraServidor()
                Select Case _objectType
                    Case dcTipoObjeto.Pedido
                        ' The selected date, series and order indexes are stored under keys built
                        ' from the object type and the company. Each type keeps its own values for
                        ' each company.
                        Global.Fenleza.AppGlobals.WriteKeyValue(_objectType & StringDecoder.GetString(-943658181) & Empresa, CLng(GetTextBoxDate().Tag))
                        Global.Fenleza.AppGlobals.WriteKeyValue(_objectType & StringDecoder.GetString(-943658170) & Empresa, CLng(GetTextBoxSeries().Tag))
                        Global.Fenleza.AppGlobals.WriteKeyValue(_objectType & StringDecoder.GetString(-943658139) & Empresa, CLng(GetTextBoxOrder().Tag))
                        ' Looks up the order row by _documentId. A new order adds a row with
                        ' defaults, the company and both timestamps, while an existing order edits
                        ' the first row returned.
                        Using wTemporada As DataTable = Global.Fenleza.AppGlobals.Connection.Consultar(StringDecoder.GetString(-943666821) & _documentId, StringDecoder.GetString(-943681577), True, True)
                            If Nuevo Then
                                wRow = wTemporada.NewRow
                                wTemporada.Rows.Add(wRow)
                                Global.Fenleza.AppGlobals.Connection.ValoresPredeterminados(wTemporada, wRow)
                                wRow(StringDecoder.GetString(-943717296)) = Empresa
                                wRow(StringDecoder.GetString(-943714845)) = wFecha
                                wRow(StringDecoder.GetString(-943717840)) = _objectType
                                wRow(StringDecoder.GetString(-943716869)) = wFecha
                            Else
                                wRow = wTemporada.Rows(0)
                            End If
                            wRow(StringDecoder.GetString(-943666773)) = GetCurrencyDisplayControl().IndiceMoneda(Decimal.Zero)
                            wRow(StringDecoder.GetString(-943714582)) = Decimal.Round(PrecioVenta, 6)
                            wRow(StringDecoder.GetString(-943656568)) = CLng(GetTextBoxDate().Tag)
                            wRow(StringDecoder.GetString(-943656574)) = CLng(GetTextBoxSeries().Tag)
                            wRow(StringDecoder.GetString(-943656548)) = CLng(GetTextBoxOrder().Tag)
                            wRow(StringDecoder.GetString(-943699405)) = CLng(GetTextBoxSeller().Tag)
                            wRow(StringDecoder.GetString(-943694197)) = GetTaxCatalog().CodigoFiscal
                            ' Credit type 3 is the only value that sets this flag to 1.
                            If GetPaymentTermsControl().TipoCredito = 3 Then
                                wRow(StringDecoder.GetString(-943621123)) = 1 'Indica que la venta debe generar una nota de credito.
                            Else
                                wRow(StringDecoder.GetString(-943621123)) = 0 'Indica que la venta no debe generar una nota de credito
                            End If
                            wRow(StringDecoder.GetString(-943696601)) = 1
                            Global.Fenleza.AppGlobals.Connection.GuardarCamposVentana(Me, Campos, wTemporada, StringDecoder.GetString(-943666786), False)

                            Global.Fenleza.AppGlobals.Connection.Guardar(StringDecoder.GetString(-943681577), True)
                            ' The key is read back only after saving, so a newly inserted row's
                            ' assigned key is available for the rows below.
                            _documentId = CLng(wRow(StringDecoder.GetString(-943717056)))
                            wRow = Nothing
                        End Using
                        ' Two more tables keyed by _documentId are loaded. The second one gets a
                        ' new row only when none exists, so repeated saves update the same row.
                        Using _VentaAnual As DataTable = Global.Fenleza.AppGlobals.Connection.Consultar(StringDecoder.GetString(-943667099) & _documentId & StringDecoder.GetString(-943667039), StringDecoder.GetString(-943667022), True, True)
                            Using _EnVentaMensual As DataTable = Global.Fenleza.AppGlobals.Connection.Consultar(StringDecoder.GetString(-943666983) & _documentId, StringDecoder.GetString(-943681577), True, True)
                                If _EnVentaMensual.Rows.Count = 0 Then
                                    xfl = _EnVentaMensual.NewRow
                                    _EnVentaMensual.Rows.Add(xfl)
                                    Global.Fenleza.AppGlobals.Connection.ValoresPredeterminados(_EnVentaMensual, xfl)
                                    xfl(StringDecoder.GetString(-943717296)) = _documentId
                                Else
                                    xfl = _EnVentaMensual.Rows.Item(0)
                                End If
                                xfl(StringDecoder.GetString(-943716409)) = 1
                                xfl(StringDecoder.GetString(-943717850)) = 1
                                Texto = GetDocumentTextBox()
                                ' FormatoValor can reformat the text box, so the box is written
                                ' back through its setter after each call, and the returned value
                                ' is what gets stored.
                                Valor = Global.Fenleza.AppGlobals.Functions.FormatoValor(Texto, tvTipoCampo.Texto, 0)
                                SetDocumentTextBox(Texto)
                                xfl(StringDecoder.GetString(-943715989)) = Valor
                                Global.Fenleza.AppGlobals.Connection.Guardar(StringDecoder.GetString(-943681577), False)

                                Texto = GetDocumentTextBox()
                                Codigo = CStr(Global.Fenleza.AppGlobals.Functions.FormatoValor(Texto, tvTipoCampo.Texto, 0))
                                SetDocumentTextBox(Texto)
                                Texto = GetTextBoxTotal()
                                Total = CStr(Global.Fenleza.AppGlobals.Functions.FormatoValor(Texto, tvTipoCampo.Texto, 0))
                                SetTextBoxTotal(Texto)
                                Texto = GetTextBoxNotes()
                                Valor = Global.Fenleza.AppGlobals.Functions.FormatoValor(Texto, tvTipoCampo.Texto, 0)
                                SetTextBoxNotes(Texto)
                                ' Passes the formatted code, total and notes, the auto-number
                                ' choice and the key read back from the row saved just before.
                                GuardarIndice(_VentaAnual, _documentId, Codigo, Total, CStr(Valor), GetCheckBoxAutoNumber().Checked, 0, 0, 1, CLng(xfl(StringDecoder.GetString(-943717056))))
                                xfl = Nothing
                                Global.Fenleza.AppGlobals.Connection.Guardar(StringDecoder.GetString(-943681577), True)
                            End Using
                        End Using
                        ' Saves the annual table after the inner tables have been released.
                        Global.Fenleza.AppGlobals.Connection.Guardar(StringDecoder.GetString(-943667022), True)

                End Select

                Serie = String.Empty
                Consulta = String.Empty
                Select Case _objectType
                    Case dcTipoObjeto.Pedido
                        ' An order is its own entity: its folio is _documentId, it has no series,
                        ' and its movement row is searched by document, type and company.
                        IndiceEntidad = _documentId
                        TipoEntidad = _objectType
                        Serie = String.Empty
                        Folio = _documentId
                        FechaDocumento = wFecha
                        IndiceFolio = 0
                        Consulta = StringDecoder.GetString(-943666427) & IndiceEntidad & StringDecoder.GetString(-943666717) & TipoEntidad & StringDecoder.GetString(-943682064) & Empresa
                    Case dcTipoObjeto.Cotizacion
                        ' A quote points at its client and takes its series and folio from the
                        ' folio control. Its movement row is looked up by IndiceDocumentoModelo.
                        IndiceEntidad = GetClientCodeControl().IndiceCliente
                        TipoEntidad = dcTipoObjeto.Cliente
                        ' Runs only for new quotes. Declining the automatic folio returns False at
                        ' once. If the code cannot be saved, the failure command and the start
                        ' command that Guardar uses are run, and a new folio is requested.
                        Do While Nuevo
                            If Not GetDocumentFolioControl().MostrarFolioAutomatico(True, String.Empty, String.Empty) Then Exit Function
                            If Global.Fenleza.AppGlobals.Connection.GuardarCodigoEntidad(_objectType, Empresa, GetDocumentFolioControl().Serie, GetDocumentFolioControl().Folio) Then Exit Do
                            Global.Fenleza.AppGlobals.Connection.Ejecutar(StringDecoder.GetString(-943712770), False)
                            Global.Fenleza.AppGlobals.Connection.Ejecutar(StringDecoder.GetString(-943703920), False)
                        Loop

                        Serie = GetDocumentFolioControl().Serie
                        Folio = GetDocumentFolioControl().Folio
                        FechaDocumento = wFecha
                        IndiceFolio = GetDocumentFolioControl().IndiceFolio
                        Consulta = StringDecoder.GetString(-943659660) & IndiceDocumentoModelo
                End Select

                Using _eMovimiento As DataTable = Global.Fenleza.AppGlobals.Connection.Consultar(Consulta, StringDecoder.GetString(-943681577), True, True)
                    ' New documents always add a row, even when the lookup returned rows. Existing
                    ' documents update the first row returned.
                    If _eMovimiento.Rows.Count = 0 Or Nuevo = True Then
                        wRow = _eMovimiento.NewRow
                        _eMovimiento.Rows.Add(wRow)
                        Global.Fenleza.AppGlobals.Connection.ValoresPredeterminados(_eMovimiento, wRow)
                        wRow(StringDecoder.GetString(-943717296)) = Empresa
                        wRow(StringDecoder.GetString(-943716875)) = IndiceEntidad
                        wRow(StringDecoder.GetString(-943716869)) = TipoEntidad
                        wRow(StringDecoder.GetString(-943717850)) = _objectType
                        wRow(StringDecoder.GetString(-943715989)) = Serie
                        wRow(StringDecoder.GetString(-943715995)) = Folio
                        wRow(StringDecoder.GetString(-943706937)) = FechaDocumento
                        wRow(StringDecoder.GetString(-943714849)) = FechaDocumento.Date
                        wRow(StringDecoder.GetString(-943714839)) = Global.Fenleza.AppGlobals.FormatDateText(FechaDocumento)
                        wRow(StringDecoder.GetString(-943703060)) = GetCurrencyDisplayControl().IndiceMoneda(Decimal.Zero)
                        wRow(StringDecoder.GetString(-943717442)) = GetCurrencyDisplayControl().TipoCambio
                        wRow(StringDecoder.GetString(-943704759)) = dcEstadoDocumento.Activo
                        wRow(StringDecoder.GetString(-943703114)) = 0
                        wRow(StringDecoder.GetString(-943677366)) = FechaDocumento.Date
                        wRow(StringDecoder.GetString(-943677372)) = FechaDocumento.Date
                        wRow(StringDecoder.GetString(-943676471)) = _objectId
                        wRow(StringDecoder.GetString(-943704769)) = _objectType2
                        wRow(StringDecoder.GetString(-943694072)) = IndiceFolio
                        wRow(StringDecoder.GetString(-943694078)) = LicenseManager.CurrentUser.ID
                        wRow(StringDecoder.GetString(-943686608)) = LicenseManager.CurrentUser.Nombre
                        wRow(StringDecoder.GetString(-943699129)) = _workOrderIndex
                        wRow(StringDecoder.GetString(-943536550)) = _originWorkOrderIndex
                        wRow(StringDecoder.GetString(-943636990)) = _agencyId
                        wRow(StringDecoder.GetString(-943636718)) = _serviceRepresentativeIndex
                        wRow(StringDecoder.GetString(-943714562)) = _documentSubType
                        ' On creation, every tax in _taxes is switched on by its Base suffix.
                        For Each Impuesto As celImpuesto In _taxes
                            wRow(StringDecoder.GetString(-943677346) & Impuesto.Base) = 1
                        Next
                    Else
                        wRow = _eMovimiento.Rows.Item(0)
                    End If
                    wRow(StringDecoder.GetString(-943685348)) = GetPaymentTermsControl().IndiceFormaPago
                    ' When no payment terms are selected, the type and credit columns are set to 0
                    ' instead of being read from the control.
                    If GetPaymentTermsControl().IndiceFormaPago = 0 Then
                        wRow(StringDecoder.GetString(-943714639)) = 0
                        wRow(StringDecoder.GetString(-943714649)) = 0
                    Else
                        wRow(StringDecoder.GetString(-943714639)) = GetPaymentTermsControl().TipoFormaPago
                        wRow(StringDecoder.GetString(-943714649)) = GetPaymentTermsControl().TipoCredito
                    End If
                    wRow(StringDecoder.GetString(-943714825)) = Decimal.Round(PrecioVenta, 6)
                    wRow(StringDecoder.GetString(-943715327)) = Decimal.Round(TotalConImpuestos, 6)
                    wRow(StringDecoder.GetString(-943716328)) = Decimal.Round(TotalFinanciado, 6)
                    For Each Impuesto As celImpuesto In _taxes
                        wRow(StringDecoder.GetString(-943677335) & Impuesto.Base) = Impuesto.Porcentaje
                        ' Numero is 1-based, while _taxAmounts is 0-based. For example, a tax with
                        ' Numero 2 stores _taxAmounts(1).
                        wRow(StringDecoder.GetString(-943677344) & Impuesto.Base) = Decimal.Round(_taxAmounts(Impuesto.Numero - 1), 6)
                    Next
                    ' Orders refresh the currency on every save, and quotes store the selected
                    ' staff member.
                    Select Case _objectType
                        Case dcTipoObjeto.Pedido
                            wRow(StringDecoder.GetString(-943703060)) = GetCurrencyDisplayControl().IndiceMoneda(Decimal.Zero)
                        Case dcTipoObjeto.Cotizacion
                            wRow(StringDecoder.GetString(-943699405)) = GetPersonalControl().IndicePersonal
                    End Select
                    Global.Fenleza.AppGlobals.Connection.GuardarCamposVentana(Me, Campos, _eMovimiento, StringDecoder.GetString(-943654285), False)
                    Global.Fenleza.AppGlobals.Connection.Guardar(StringDecoder.GetString(-943681577), True)
                    ' This key, read back after saving, is what the notes, the product lines and
                    ' Guardar all use.
                    IndiceDocumentoModelo = CLng(wRow(StringDecoder.GetString(-943717056)))
                    Global.Fenleza.AppGlobals.Connection.GuardarObservaciones(_objectType, IndiceDocumentoModelo, GetTextBoxNotes().Text)
                    wRow = Nothing
                End Using

                ' Each line panel saves its lines under the movement key. The history button list
                ' is then rebuilt from the document table.
                Using _eDocumento As DataTable = Global.Fenleza.AppGlobals.Connection.Consultar(StringDecoder.GetString(-943666368) & IndiceDocumentoModelo & StringDecoder.GetString(-943511622), True)
                    For Each Boton As ButtonListPanel.ListButton In GetHistoryInfo()._buttons
                        CType(GetPanelActions().Controls(Boton.ItemName), ProductLinesControl).SaveLines(IndiceDocumentoModelo, 0)
                    Next
                    GetHistoryInfo().AddButtonsFromTable(_eDocumento, StringDecoder.GetString(-943659605))
                End Using

                Select Case _objectType
                    Case dcTipoObjeto.Cotizacion
                        ' Only a new quote records its workflow step. Later saves of the same
                        ' quote do not call SaveWorkflowStep.
                        If Nuevo Then
                            SaveWorkflowStep()
                        End If
                End Select
        End Select
        Return True
    End Function
#End Region
End Class
