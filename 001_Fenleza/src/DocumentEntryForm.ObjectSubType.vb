' Sets up the document entry form for a chosen document subtype and then dispatches the saved
' document. Assigning SubTipoObjeto stores the subtype and passes it to the folio control. With
' grid redraw paused, it then sets which grid columns and cells can be edited, which panels and
' toolbar buttons are visible and, for new invoices, the workflow start stage, all according to
' the subtype and the already-set _objectType. GuardarDocumento2 validates the operator, stock and
' origin document, then marks the record, reserves stock for each saleable line, records the
' Despachado state and workflow step, and closes the form. RegistrarPago posts the converted
' document total twice, once against the document and once against its customer.
Partial Friend NotInheritable Class DocumentEntryForm
    Inherits Fenleza.frmDatos

#Region "Declaraciones"
#End Region

    ''' <summary>
    ''' Setting this reconfigures the whole grid and its panels, so _objectType must already hold
    ''' the document's type; every branch below reads it.
    ''' </summary>
    Public Property SubTipoObjeto() As DrataLor.Estructuras.dcSubTipoObjeto
        Get
            Return _objectSubType
        End Get
        Set(ByVal valor As DrataLor.Estructuras.dcSubTipoObjeto)
            ' These loop variables are declared once and reused by several loops in the setter.
            Dim Partida As objCaptura.Captura.capLinea
            Dim Objeto As DrataLor.Estructuras.celImpuesto
            Dim ep As DrataLor.Estructuras.celPartida
            ' The field is stored first because every later branch reads _objectSubType, and the
            ' workflow step near the end reads it back through this property's getter.
            _objectSubType = valor
            GetDocumentFolioControl().SubTipoDocumento(valor)

            ' For subtypes 0 and 11 the setter stops here, after only the folio control has been
            ' updated, so the grid, panels and buttons keep their previous state.
            If _objectSubType = 0 Or _objectSubType = 11 Then Exit Property

            ' Redraw stays off while columns are reconfigured and is turned back on at the end of
            ' the setter; any new early exit added below must turn it back on first.
            GetCapturaControl().Dibujar = False
            ' The button is removed from both the tabs and the field strip for every subtype
            ' except Anticipo.
            If _objectSubType <> DrataLor.Estructuras.dcSubTipoObjeto.Anticipo Then
                ObtenerFichas().QuitarBoton(StringDecoder.GetString(-943715930))
                ObtenerCampos().RemoveButton(StringDecoder.GetString(-943715930))
            End If
            ObtenerFichas().Dibujar = True
            ' Panel04 starts hidden. Only the Anticipo and CorteVenta branches, or a selected
            ' personal record, show it again.
            GetPanel04().Hide()
            ' These two columns are locked for every subtype before the branch-specific rules run;
            ' no branch below unlocks them.
            GetCapturaControl().ColumnaEditable(StringDecoder.GetString(-943603841)) = objCaptura.Captura.celEditable.SinEditar
            GetCapturaControl().ColumnaEditable(StringDecoder.GetString(-943706536)) = objCaptura.Captura.celEditable.SinEditar

            Select Case _objectSubType
                Case DrataLor.Estructuras.dcSubTipoObjeto.Anticipo
                    GetCapturaControl().ColumnaEditable(StringDecoder.GetString(-943655350)) = objCaptura.Captura.celEditable.Calculable
                    GetCapturaControl().ColumnaEditable(StringDecoder.GetString(-943707827)) = objCaptura.Captura.celEditable.Calculable
                    GetPanel04().Show()
                Case DrataLor.Estructuras.dcSubTipoObjeto.Factura, DrataLor.Estructuras.dcSubTipoObjeto.MovimientoConsignacion, DrataLor.Estructuras.dcSubTipoObjeto.MovimientoConsignacionPadre
                    Select Case _objectType
                        Case DrataLor.Estructuras.dcTipoObjeto.Factura, DrataLor.Estructuras.dcTipoObjeto.DevolucionRemision
                            ' For invoices and remission returns, editability is granted cell by
                            ' cell. A line qualifies if it has data and is a saleable product, or
                            ' its Visible is not 1, or it has a non-zero commission/interest type.
                            ' Example: a non-saleable line with Visible 1 and commission type 0
                            ' stays locked.
                            For Each Partida In GetCapturaControl().Lineas
                                Dim objtDatos As Object = Partida.Objeto
                                If Not (objtDatos IsNot Nothing AndAlso (CType(objtDatos, DrataLor.Estructuras.celPartida).TipoProducto = DrataLor.Estructuras.dcTipoObjeto.ProductoVendible Or CType(objtDatos, DrataLor.Estructuras.celPartida).Visible <> 1 Or CType(objtDatos, DrataLor.Estructuras.celPartida).TipoComisionInteres <> 0)) Then Continue For
                                Partida.CeldaEditable(StringDecoder.GetString(-943655350)) = objCaptura.Captura.celEditable.Calculable
                                Partida.CeldaEditable(StringDecoder.GetString(-943707827)) = objCaptura.Captura.celEditable.Calculable
                            Next
                            ' Marking the payment form as changed here is the opposite of the
                            ' Pedido/Remision branch, which clears it.
                            PaymentFormChanged = True
                            ' Example: with no complement, a retention subtype present and
                            ' MetodoPago "04", Panel18 is shown; with MetodoPago "03" it is
                            ' hidden. And/Or do not short-circuit, so both retention checks always
                            ' run.
                            GetPanel18().Visible = Not _hasComplement And ((HasRetentionSubtype() Or HasOtherRetentionSubtype())) And GetPaymentMethodControl().MetodoPago = "04"
                        Case Else
                            GetCapturaControl().ColumnaEditable(StringDecoder.GetString(-943655350)) = objCaptura.Captura.celEditable.Calculable
                            GetCapturaControl().ColumnaEditable(StringDecoder.GetString(-943707827)) = objCaptura.Captura.celEditable.Calculable
                    End Select
                    ' A new document without an agreed price clears the selected personal.
                    ' Otherwise Panel04 follows the selection: IndicePersonal 5 shows it and 0
                    ' hides it.
                    If Nuevo And AgreedPriceId = 0 Then GetPersonalControl().IndicePersonal = 0 Else GetPanel04().Visible = GetPersonalControl().IndicePersonal > 0
                Case DrataLor.Estructuras.dcSubTipoObjeto.Pedido, DrataLor.Estructuras.dcSubTipoObjeto.Remision
                    ' Orders and remissions reset readiness, complement and payment-change state
                    ' and hide panels 13 and 16, so leftovers from a previous subtype don't carry
                    ' over.
                    _isReady = False
                    GetPanel13().Visible = False
                    PaymentFormChanged = False
                    _hasComplement = False
                    GetPanel16().Visible = False
                    GetCapturaControl().ColumnaEditable(StringDecoder.GetString(-943655350)) = objCaptura.Captura.celEditable.SinEditar
                    GetCapturaControl().ColumnaEditable(StringDecoder.GetString(-943706549)) = objCaptura.Captura.celEditable.SinEditar
                    GetCapturaControl().ColumnaEditable(StringDecoder.GetString(-943706520)) = objCaptura.Captura.celEditable.SinEditar
                    ' Each tax in _impuestos has its own column, named by the decoded prefix
                    ' followed by the tax's Numero; each one is locked.
                    For Each Objeto In _impuestos
                        GetCapturaControl().ColumnaEditable(StringDecoder.GetString(-943707745) & Objeto.Numero) = objCaptura.Captura.celEditable.SinEditar
                    Next
                    Select Case _objectType
                        Case DrataLor.Estructuras.dcTipoObjeto.Factura
                            AppGlobals.Functions.BotonVisible(GetToolBar(), StringDecoder.GetString(-943620107), False, True)
                            ' The query is keyed by this document's Indice, and its result must
                            ' have at least one row because row 0 is read without a count check.
                            Using dtBoletos As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943605385) & Indice & StringDecoder.GetString(-943605310), True)
                                ' The second button is shown only when the returned count is
                                ' non-zero and the document has not reached the Pagado state.
                                If (CLng(dtBoletos.Rows(0).Item(StringDecoder.GetString(-943711212))) <> 0 Or _objectType = DrataLor.Estructuras.dcTipoObjeto.DevolucionRemision) And _documentState <> DrataLor.Estructuras.dcEstadoDocumento.Pagado Then
                                    AppGlobals.Functions.BotonVisible(GetToolBar(), StringDecoder.GetString(-943513420), True, True)
                                End If
                            End Using
                    End Select
                    ' Documents linked to another document skip this unlocking, so their
                    ' price-related columns stay as set above.
                    If Not DocumentoEnlace Then
                        Select Case _objectType
                            Case DrataLor.Estructuras.dcTipoObjeto.Factura, DrataLor.Estructuras.dcTipoObjeto.DevolucionRemision, DrataLor.Estructuras.dcTipoObjeto.DevolucionCrediticia, DrataLor.Estructuras.dcTipoObjeto.Cotizacion, DrataLor.Estructuras.dcTipoObjeto.Nota
                                GetCapturaControl().ColumnaEditable(StringDecoder.GetString(-943512647)) = objCaptura.Captura.celEditable.Calculable
                                GetCapturaControl().ColumnaEditable(StringDecoder.GetString(-943692250)) = objCaptura.Captura.celEditable.Calculable
                                GetCapturaControl().ColumnaEditable(StringDecoder.GetString(-943640565)) = objCaptura.Captura.celEditable.LovCalculable
                                AppGlobals.Functions.BotonVisible(GetToolBar(), StringDecoder.GetString(-943643069), True, True)
                                ' The extra toolbar button exists only on connections using the
                                ' special series.
                                If AppGlobals.Connection.SerieEspecial Then AppGlobals.Functions.BotonVisible(GetToolBar(), StringDecoder.GetString(-943519826), True, True)

                                ' Where a line's additional value is 0, that cell drops from a
                                ' lookup-enabled calculable cell to a plain calculable one, while
                                ' other lines keep the lookup.
                                For Each Partida In GetCapturaControl().Lineas
                                    If Partida.Adicional(StringDecoder.GetString(-943512647)) = 0 Then Partida.CeldaEditable(StringDecoder.GetString(-943640565)) = objCaptura.Captura.celEditable.Calculable
                                Next

                        End Select
                    End If

                    If Nuevo And AgreedPriceId = 0 Then GetPersonalControl().IndicePersonal = 0 Else GetPanel04().Visible = GetPersonalControl().IndicePersonal > 0

                    ' Only remission invoices on a special-series connection get these two extra
                    ' calculable columns.
                    If _objectType = DrataLor.Estructuras.dcTipoObjeto.Factura AndAlso AppGlobals.Connection.SerieEspecial AndAlso _objectSubType = DrataLor.Estructuras.dcSubTipoObjeto.Remision Then
                        GetCapturaControl().ColumnaEditable(StringDecoder.GetString(-943560837)) = objCaptura.Captura.celEditable.Calculable
                        GetCapturaControl().ColumnaEditable(StringDecoder.GetString(-943560819)) = objCaptura.Captura.celEditable.Calculable
                    End If
                Case DrataLor.Estructuras.dcSubTipoObjeto.CorteVenta
                    GetCapturaControl().ColumnaEditable(StringDecoder.GetString(-943655350)) = objCaptura.Captura.celEditable.Calculable
                    ' The second column becomes editable for invoices only; other types keep it
                    ' locked from the default step.
                    If _objectType = DrataLor.Estructuras.dcTipoObjeto.Factura Then GetCapturaControl().ColumnaEditable(StringDecoder.GetString(-943707827)) = objCaptura.Captura.celEditable.Calculable

                    If _objectType = DrataLor.Estructuras.dcTipoObjeto.Factura Then
                        Dim blnConsignacion As Boolean = False
                        ' With no rows the consignment flag stays False; otherwise it is True only
                        ' when the column holds 1.
                        Using clsConsignacion As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943501354) & Indice, True)
                            If clsConsignacion.Rows.Count > 0 Then blnConsignacion = CByte(clsConsignacion.Rows(0)(StringDecoder.GetString(-943695329))) = 1
                        End Using

                        ' TodasDevueltas starts True and TienePendientes starts False, so an empty
                        ' grid or one with no pending lines never switches the buttons below.
                        Dim TodasDevueltas As Boolean = True
                        Dim TienePendientes As Boolean = False
                        For Each Partida In GetCapturaControl().Lineas
                            ep = Partida.Objeto
                            ' Trace for pending lines: a saleable line with Visible 0 leaves both
                            ' flags unchanged; Visible 1 clears TodasDevueltas and the consignment
                            ' flag; Visible 2 clears only the consignment flag. Any non-saleable
                            ' pending line clears TodasDevueltas.
                            If ep IsNot Nothing AndAlso ep.TienePendientes = 1 Then
                                TienePendientes = True
                                If ep.TipoProducto = DrataLor.Estructuras.dcTipoObjeto.ProductoVendible Then
                                    If ep.Visible = 1 Then
                                        TodasDevueltas = False
                                    End If
                                    If ep.Visible <> 0 Then
                                        blnConsignacion = False
                                    End If
                                Else
                                    TodasDevueltas = False
                                End If
                            End If
                            ' Cleared on each pass so a line without data cannot reuse the
                            ' previous line's object.
                            ep = Nothing
                        Next

                        ' The first button is swapped for the second only when every pending line
                        ' counted as returned, at least one line was pending, and the document is
                        ' not a consignment.
                        If TodasDevueltas And TienePendientes And Not blnConsignacion Then
                            AppGlobals.Functions.BotonVisible(GetToolBar(), StringDecoder.GetString(-943620107), False, True)
                            AppGlobals.Functions.BotonVisible(GetToolBar(), StringDecoder.GetString(-943513420), True, True)
                        End If
                    End If
                    GetPanel04().Show()
            End Select
            ' Only new invoices start a workflow. Factura and MovimientoConsignacionPadre enter
            ' sales invoicing and Remision enters the remissions flow, both at the start stage of
            ' the sale phase; other subtypes start nothing.
            If Nuevo Then
                Select Case _objectType
                    Case DrataLor.Estructuras.dcTipoObjeto.Factura
                        Select Case SubTipoObjeto
                            Case DrataLor.Estructuras.dcSubTipoObjeto.Factura, DrataLor.Estructuras.dcSubTipoObjeto.MovimientoConsignacionPadre
                                LineaFlujoTrabajo.AvanzarDocumento(DrataLor.Estructuras.flFlujoTrabajo.FacturacionVenta, DrataLor.Estructuras.flFase.Venta, DrataLor.Estructuras.flEtapa.Inicio, DrataLor.Estructuras.dcTipoObjeto.Factura)
                            Case DrataLor.Estructuras.dcSubTipoObjeto.Remision
                                LineaFlujoTrabajo.AvanzarDocumento(DrataLor.Estructuras.flFlujoTrabajo.Remisiones, DrataLor.Estructuras.flFase.Venta, DrataLor.Estructuras.flEtapa.Inicio, DrataLor.Estructuras.dcTipoObjeto.Factura)
                        End Select
                End Select
            End If

            ' Remission returns show the action panel, tagged 1, unless they are a sales cut.
            If _objectType = DrataLor.Estructuras.dcTipoObjeto.DevolucionRemision And _objectSubType <> DrataLor.Estructuras.dcSubTipoObjeto.CorteVenta Then
                GetActionPanel().Show()
                GetActionPanel().Tag = 1
            End If

            GetCapturaControl().Dibujar = True
        End Set
    End Property

    ''' <summary>
    ''' Dispatches the current document. When Automatico is True the operator check is skipped, and
    ''' the flag is passed on to the location dialog.
    ''' </summary>
    Friend Sub GuardarDocumento2(ByVal Automatico As Boolean)
        Dim TipoDocumento As DrataLor.Estructuras.dcTipoObjeto
        Dim IndiceDocumento As Long
        ' The observations text is normalised before it is saved further down.
        AppGlobals.Functions.FormatoTexto(GetObservationsControl(), DrataLor.Estructuras.tvTipoCampo.Texto, 0, False)
        If Not Automatico Then
            ' For a manual save a second personal record is required. If none is set and selection
            ' is cancelled, the user is told, focus returns to that control, and nothing is saved.
            If GetSecondPersonalControl().IndicePersonal = 0 AndAlso Not GetSecondPersonalControl().SeleccionarPersonal() Then
                MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Nombre, StringDecoder.GetString(-943717423), 22, String.Empty), MsgBoxStyle.Information, StringDecoder.GetString(-943712925))
                GetSecondPersonalControl().DarFoco(True)
                Exit Sub
            End If
            GetSecondPersonalControl().DarFoco(False)
        End If
        ' The print button's Tag holds the dispatch timestamp. A past value is moved forward to
        ' now so that the record, the workflow step and the activity all share one timestamp that
        ' is not in the past.
        If CDate(GetPrintButton().Tag) < Now Then
            GetPrintButton().Tag = Now
            GetPrintButton().Text = AppGlobals.Functions.Formato(Now, DrataLor.Estructuras.tvTipoCampo.FechaHora, 0, True, False)
        End If
        Dim ep As DrataLor.Estructuras.celPartida
        ' Server time is read once and reused for stock validation, reservations and the movement
        ' log, so they all agree.
        Dim FechaServidor As Date = AppGlobals.Connection.HoraServidor()
        ' The document's type and index come from the first row, so the query must return one.
        Using dtDocumento As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943502316) & Indice, True)
            Dim FilaDocumento As DataRow = dtDocumento.Rows(0)
            TipoDocumento = CType(FilaDocumento(StringDecoder.GetString(-943704769)), DrataLor.Estructuras.dcTipoObjeto)
            IndiceDocumento = CLng(FilaDocumento(StringDecoder.GetString(-943676471)))
            FilaDocumento = Nothing
        End Using

        Dim Mensaje As String = String.Empty
        ' Result codes 1 to 5 each show a different message, with the validator's Mensaje inserted
        ' at the placeholder, and stop the save. Any other code, including 0, continues.
        Select Case DocumentOperations.ValidateLineStock(GetCapturaControl(), _datosEmpresa.ImpedirExistenciaNegativa, _objectType, TipoDocumento, Empresa, FechaServidor, Mensaje)
            Case 1
                MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Nombre, StringDecoder.GetString(-943681577), 17, String.Empty).Replace(StringDecoder.GetString(-943704606), Mensaje), MsgBoxStyle.Information, StringDecoder.GetString(-943712925))
                Exit Sub
            Case 2
                MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Nombre, StringDecoder.GetString(-943717423), 3, String.Empty).Replace(StringDecoder.GetString(-943704606), Mensaje), MsgBoxStyle.Information, StringDecoder.GetString(-943712925))
                Exit Sub
            Case 3
                MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Nombre, StringDecoder.GetString(-943681577), 18, String.Empty).Replace(StringDecoder.GetString(-943704606), Mensaje), MsgBoxStyle.Information, StringDecoder.GetString(-943712925))
                Exit Sub
            Case 4
                MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Nombre, StringDecoder.GetString(-943681577), 16, String.Empty).Replace(StringDecoder.GetString(-943704606), Mensaje), MsgBoxStyle.Information, StringDecoder.GetString(-943712925))
                Exit Sub
            Case 5
                MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Nombre, StringDecoder.GetString(-943681577), 19, String.Empty).Replace(StringDecoder.GetString(-943704606), Mensaje), MsgBoxStyle.Information, StringDecoder.GetString(-943712925))
                Exit Sub
        End Select

        If TipoDocumento = DrataLor.Estructuras.dcTipoObjeto.DevolucionRemision Then
            ' For remission returns, the origin document blocks the save when its status column is
            ' 4 or 6 and the checked column is null. No origin row means no block.
            Using dtOrigen As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943501719) & IndiceDocumento & StringDecoder.GetString(-943644048) & IndiceDocumento, True)
                If dtOrigen.Rows.Count > 0 Then
                    Dim FilaOrigen As DataRow = dtOrigen.Rows(0)
                    If (CByte(FilaOrigen(StringDecoder.GetString(-943714825))) = 4 Or CByte(FilaOrigen(StringDecoder.GetString(-943714825))) = 6) AndAlso FilaOrigen.IsNull(StringDecoder.GetString(-943717056)) Then
                        MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Nombre, StringDecoder.GetString(-943717423), 38, String.Empty), MsgBoxStyle.Information, StringDecoder.GetString(-943712925))
                        Exit Sub
                    End If
                    FilaOrigen = Nothing
                End If
            End Using
        End If

        ' SetFormBusy returns the previous form state, and that state must be passed back to
        ' restore the form on each exit below.
        Dim Estado As String = AppGlobals.SetFormBusy(Me, True, String.Empty, String.Empty)
        ' This command is paired with one at each exit: the early-exit path runs one closing
        ' command and the normal end runs another.
        AppGlobals.Connection.Ejecutar(StringDecoder.GetString(-943703920), False)
        Using dtGuardar As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943503098) & Indice, StringDecoder.GetString(-943681577), True, True)
            Dim FilaGuardar As DataRow = dtGuardar.Rows(0)
            ' A non-zero marker means the document was already dispatched, because the marker is
            ' set to 1 just below. A second call therefore saves nothing new and leaves without
            ' reserving stock again.
            If CByte(FilaGuardar(StringDecoder.GetString(-943561381))) > 0 Then
                AppGlobals.Connection.Guardar(StringDecoder.GetString(-943681577), True)
                AppGlobals.Connection.Ejecutar(StringDecoder.GetString(-943712770), False)
                AppGlobals.SetFormBusy(Me, False, Estado, String.Empty)
                Exit Sub
            End If
            ' The dispatch marker, second personal, customer, server time and dispatch timestamp
            ' are written to the row before it is saved.
            FilaGuardar(StringDecoder.GetString(-943561381)) = 1
            FilaGuardar(StringDecoder.GetString(-943506011)) = GetSecondPersonalControl().IndicePersonal
            FilaGuardar(StringDecoder.GetString(-943677317)) = GetClientCode().IndiceCliente
            FilaGuardar(StringDecoder.GetString(-943685829)) = AppGlobals.Connection.HoraServidor()
            FilaGuardar(StringDecoder.GetString(-943685808)) = CDate(GetPrintButton().Tag)
            FilaGuardar = Nothing
            AppGlobals.Connection.Guardar(StringDecoder.GetString(-943681577), True)
            AppGlobals.Connection.GuardarObservaciones(_objectType, Indice, GetObservationsControl().Text)
        End Using

        ' _flagTwo is rebuilt on each save. It ends True only if some processed line manages
        ' locations while _flagThree is set.
        _flagTwo = False
        For Each Linea As objCaptura.Captura.capLinea In GetCapturaControl().Lineas
            ep = Linea.Objeto
            ' Only saleable products move stock. Each one reads its own row by line ID and is
            ' processed only while its processed column is 0.
            If ep.TipoProducto = DrataLor.Estructuras.dcTipoObjeto.ProductoVendible Then
                Using dtPartida As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943503014) & Linea.ID, True)
                    Dim FilaPartida As DataRow = dtPartida.Rows(0)
                    If CByte(FilaPartida(StringDecoder.GetString(-943694227))) = 0 Then
                        ' Quantity is the product of two columns. Example: 3 units with a factor
                        ' of 12 reserve 36.
                        Dim Cantidad As Decimal = CDec(FilaPartida(StringDecoder.GetString(-943717442))) * CDec(FilaPartida(StringDecoder.GetString(-943714849)))
                        If TipoDocumento = DrataLor.Estructuras.dcTipoObjeto.DevolucionRemision Then
                            ' Returns and invoices pass the same warehouse value in different
                            ' argument positions, and other document types make no reservation
                            ' here, but all three types still apply the stock movement below.
                            AppGlobals.Connection.ApartarExistencia(_objectType, Empresa, 0, 0, CLng(FilaPartida(StringDecoder.GetString(-943716875))), 0, 0, 0, 0, ep.ColeccionSerieLotePedimento, FechaServidor, CLng(FilaPartida(StringDecoder.GetString(-943656568))), 0, Cantidad, Nothing, ep.ManejaNumeroSerie, 0, Date.MinValue, 0)
                        End If
                        If TipoDocumento = DrataLor.Estructuras.dcTipoObjeto.Factura Then
                            AppGlobals.Connection.ApartarExistencia(_objectType, Empresa, 0, 0, CLng(FilaPartida(StringDecoder.GetString(-943716875))), 0, CLng(FilaPartida(StringDecoder.GetString(-943656568))), 0, 0, ep.ColeccionSerieLotePedimento, FechaServidor, 0, 0, Cantidad, Nothing, ep.ManejaNumeroSerie, 0, Date.MinValue, 0)
                        End If
                        ApplyStockMovement(ep, Linea.ID, Cantidad, FechaServidor, CLng(FilaPartida(StringDecoder.GetString(-943656568))))
                        ' Marking the line processed in memory matches the processed column
                        ' checked above.
                        ep.AlmacenProcesado = 1
                        If ep.ManejaUbicacion = 1 And _flagThree Then
                            _flagTwo = True
                        End If
                    End If
                End Using
            End If
        Next

        ' Service tickets are created only after every line has been processed.
        CreateServiceTickets()
        ' The state changes to Despachado only after the stock work, and the folio control shows
        ' it without a date.
        _documentState = DrataLor.Estructuras.dcEstadoDocumento.Despachado
        GetDocumentFolioControl().EstadoDocumento(_documentState, Date.MinValue)
        ' The workflow step is closed as finished, using the dispatch timestamp, the current user,
        ' and the series joined to the folio.
        LineaFlujoTrabajo.GuardarPaso(Indice, CDate(GetPrintButton().Tag), LicenseManager.CurrentUser.ID, DrataLor.Estructuras.flEstadoPaso.Terminado, 1, GetDocumentFolioControl().Serie & GetDocumentFolioControl().Folio, False, True, 0, False, False, True)
        ' A separate workflow-line object records the dispatch activity and is disposed
        ' immediately after.
        Dim FlujoDespacho As DrataLor.clsLineaFlujoTrabajo = New DrataLor.clsLineaFlujoTrabajo(LineaFlujoTrabajo.IndiceProcesoLineaFlujoTrabajo, AppGlobals.Connection)
        FlujoDespacho.GenerarActividadDespachado(DrataLor.Estructuras.acTipoActividad.Despacho, CDate(GetPrintButton().Tag))
        FlujoDespacho.Dispose()
        FlujoDespacho = Nothing
        ' Orders and subtype 11 also process their order in the workflow.
        If _objectSubType = DrataLor.Estructuras.dcSubTipoObjeto.Pedido Or _objectSubType = 11 Then
            LineaFlujoTrabajo.ProcesarOrden()
        End If
        DocumentOperations.ReplaceMovementLog(FechaServidor, ContextKeyTwo, _objectType, Indice, ContextKeySix)
        ' This is the normal-path closing command paired with the one run before the save block.
        AppGlobals.Connection.Ejecutar(StringDecoder.GetString(-943708796), False)
        ObtenerFichas().BotonModificando(1) = False
        AppGlobals.SetFormBusy(Me, False, Estado, String.Empty)
        AppGlobals.DisposeTrackersNamed(StringDecoder.GetString(-943708812))
        AppGlobals.ResetMainSession()
        ' The location dialog opens only when _flagThree is set and some line managed locations.
        ' The form is disabled while the dialog is open and re-enabled afterwards.
        If _flagThree And _flagTwo Then
            GeneralHabilitado(False)
            DocumentOperations.ShowLocationDialog(Empresa, Indice, _objectType, Me, Automatico)
            GeneralHabilitado(True)
        End If
        ' The shipping form is shown before this form closes.
        ShowShippingForm()
        Close()
    End Sub

    Private Sub RegistrarPago(ByVal Fecha As Date)
        ' A zero total posts nothing.
        If DocumentTotal = 0 Then Exit Sub
        ' The amount is the total converted by the exchange rate, for example 100 × 17.5 = 1750.
        ' It is posted once against the document itself and then against the customer, with the
        ' same date used for both date arguments.
        AppGlobals.Connection.AgregarPago(Me.Indice, Me.Indice, _objectType, DocumentTotal * GetCurrencyDisplayControl().TipoCambio, Fecha, _objectType, Fecha, Me.Empresa, True)
        AppGlobals.Connection.AgregarPago(Me.Indice, GetCustomerCodeControl().IndiceCliente, DrataLor.Estructuras.dcTipoObjeto.Cliente, DocumentTotal * GetCurrencyDisplayControl().TipoCambio, Fecha, _objectType, Fecha, Me.Empresa, True)
    End Sub

    ''' <summary>
    ''' Ignores its sender and arguments and only calls ShowDateTimeSelector.
    ''' </summary>
    Private Sub ProcesarClicPago(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Call Me.ShowDateTimeSelector()
    End Sub
End Class
