' Handles several steps of a document entry form: reacting to values picked in selection cells,
' opening a message form that attaches the saved document, adding locked commission and interest
' lines, removing lines, and moving stock. Most methods work on the capture control's lines, each
' of which carries an Estructuras.celPartida in its Objeto property. The methods read or change
' shared form state: _fiscalComplement, _objectType, _objectSubType, _impuestos and
' LineaFlujoTrabajo. Package, serial-lot and service-ticket routines first group lines into
' Collections and then hand each group to the inventory dialog or to ServiceEventProcessor.
Imports Core = DrataLor
Imports Estructuras = DrataLor.Estructuras
Imports CapturaModule = objCaptura

Partial Friend NotInheritable Class DocumentEntryForm
    Inherits frmDatos

#Region "Variables Privadas"
#End Region
#Region "Procedimientos Ex-Form"
#Region "Procedimientos Diferentes"
    ''' <summary>
    ''' Applies the value picked from a selection list. Only the first celValores in Valores is
    ''' used, and an empty collection leaves everything unchanged. Accion 1 and 3 both copy ColN(2)
    ''' and Indice into the first button, but only 1 moves focus and marks tab 1 as modified. Accion
    ''' 2 fills the issuing bank data. Any other Accion does nothing, and Cancel is never set here.
    ''' </summary>
    Private Sub ApplyDocumentCell(ByVal Indice As Long, ByVal Accion As Integer, ByVal Valores As Collection, ByRef Cancel As Boolean)
        Dim cReg As Data.DataRow = Nothing
        If Valores.Count = 0 Then
            Exit Sub
        End If

        Dim oValor As Estructuras.celValores = CType(Valores.Item(1), Estructuras.celValores)

        Select Case Accion
            Case 1
                ' Desde el botón
                GetButton01().Text = oValor.ColN(2)
                GetButton01().Tag = oValor.Indice
                GetCurrencyDisplayControl().DarFoco()
                ObtenerFichas().BotonModificando(1) = True

            Case 2
                GetBankAccountButton().Text = oValor.ColN(1)
                ' An Indice of -1 clears the bank and RFC and puts a fixed string in the account,
                ' but leaves Configurado as it was.
                If oValor.Indice = -1 Then
                    _fiscalComplement.BancoEmisor = String.Empty
                    _fiscalComplement.CuentaEmisor = StringDecoder.GetString(-943500958)
                    _fiscalComplement.RFCEmisor = String.Empty
                Else
                    ' Loads the bank account row by its index. Rows(0) needs the query to return
                    ' at least one row, otherwise it throws before any _fiscalComplement field is
                    ' set.
                    Using oTabla As Data.DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943590843) & oValor.Indice, True)
                        cReg = oTabla.Rows(0)
                        _fiscalComplement.BancoEmisor = CStr(cReg(StringDecoder.GetString(-943717850)))
                        _fiscalComplement.CuentaEmisor = CStr(cReg(StringDecoder.GetString(-943716409)))
                        _fiscalComplement.RFCEmisor = CStr(cReg(StringDecoder.GetString(-943715989)))
                        ' Configurado is only set to True on this branch, after all three values
                        ' came from the table.
                        _fiscalComplement.Configurado = True
                        cReg = Nothing
                    End Using
                End If

                ' Focus returns to the first button rather than the bank button that was just
                ' filled.
                AppGlobals.Functions.DarFoco(GetButton01(), False)
                ObtenerFichas().BotonModificando(1) = True

            Case 3
                GetButton01().Text = oValor.ColN(2)
                GetButton01().Tag = oValor.Indice

        End Select

        oValor = Nothing
    End Sub
    ''' <summary>
    ''' Opens a message form for the current customer and, when Aviso is True, attaches this
    ''' document to it. When Aviso is True, the document type first sets checks that can cancel the
    ''' whole step. When Aviso is False, the form is still opened, but nothing is attached.
    ''' </summary>
    Private Sub SaveAndAttachDocument(ByVal Aviso As Boolean)
        Dim iIndiceOrigen As Long = 0
        Dim oLN As Core.clsLineaFlujoTrabajo
        Dim oMsg As Fenleza.frm_crMensaje
        Dim dEmision As Date = AppGlobals.Connection.HoraServidor()

        If Aviso Then
            Select Case _objectType
                Case Estructuras.dcTipoObjeto.Cotizacion
                    If _objectType = Estructuras.dcTipoObjeto.Cotizacion Then
                        ' A quotation expires DiasVencimiento days after the date stored in
                        ' GetLabel09().Tag. With a stored day 1 and 10 days, the limit is day 11,
                        ' so a server date of day 12 shows the message and stops. Both sides
                        ' compare dates only, ignoring time.
                        If DateAdd(DateInterval.Day, LineaFlujoTrabajo.DiasVencimiento, CDate(GetLabel09().Tag)).Date < dEmision.Date Then
                            ' The message text contains a placeholder that is replaced with the
                            ' number of days allowed.
                            MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, StringDecoder.GetString(-943717423), 23, String.Empty).Replace(StringDecoder.GetString(-943704606), LineaFlujoTrabajo.DiasVencimiento.ToString), MsgBoxStyle.Information, StringDecoder.GetString(-943712925))
                            Exit Sub
                        End If
                    End If

                    ' When a previous model step exists, its workflow line is loaded only to read
                    ' its document type. The state check below tests the current LineaFlujoTrabajo
                    ' and _documentState, not oLN.
                    If LineaFlujoTrabajo.IndiceProcesoDocumentoModeloAnterior > 0 Then
                        oLN = New Core.clsLineaFlujoTrabajo(LineaFlujoTrabajo.IndiceProcesoDocumentoModeloAnterior, AppGlobals.Connection)

                        Select Case oLN.TipoDocumentoModelo
                            Case Estructuras.dcTipoObjeto.Remision, Estructuras.dcTipoObjeto.Recibo, Estructuras.dcTipoObjeto.Cotizacion, Estructuras.dcTipoObjeto.ReciboHonorarios
                                ' Verificamos el estado del documento anterior
                                If LineaFlujoTrabajo.Estado = Estructuras.flEstadoPaso.Terminado And Me._documentState = Estructuras.dcEstadoDocumento.cFacturado Then
                                    ' Documento en estado correcto seguimos adelante
                                Else
                                    ' Regresamos para no generar la extencion
                                    MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, StringDecoder.GetString(-943717423), 5, String.Empty), MsgBoxStyle.Information, StringDecoder.GetString(-943712925))
                                    ' oLN is disposed on this early exit, as well as after the
                                    ' Select, so it is released on both paths.
                                    oLN.Dispose()
                                    Exit Sub
                                End If

                        End Select
                        oLN.Dispose()
                    End If
                Case Estructuras.dcTipoObjeto.Pedido, Estructuras.dcTipoObjeto.SolicitudMontaje
                    ' Orders and assembly requests ask the user to pick an origin record, and -1
                    ' means the pick was cancelled. For every other type iIndiceOrigen stays 0
                    ' when passed to AdjuntarDocumento.
                    iIndiceOrigen = DocumentOperations.SelectRecordIndex(AddressOf GeneralHabilitado, Me.Empresa, Me.Indice, GetDocumentFolioControl().IndiceFolio, Me)
                    If iIndiceOrigen = -1 Then Exit Sub
            End Select
        End If

        ' The opened form is cast to frm_crMensaje. The customer index is passed twice, once as
        ' owner and once as the record index.
        oMsg = CType(AppGlobals.OpenFormInstance(GetCustomerCodeControl().IndiceCliente, StringDecoder.GetString(-943717132), Me.Empresa, 0, -2, GetCustomerCodeControl().IndiceCliente, 0, 0, Estructuras.dcTipoObjeto.Cliente, LineaFlujoTrabajo, Nothing, Nothing, Nothing, True, LicenseManager.CurrentUser.ID, 0, 0), Fenleza.frm_crMensaje)
        If Aviso Then
            oMsg.AdjuntarDocumento(Me.Indice, (Me._objectType), GetDocumentFolioControl().SerieFolio, iIndiceOrigen, Estructuras.dcTipoObjeto.Cliente)
        End If
    End Sub
    ''' <summary>
    ''' Adds a commission line worth the commission on iValor. It returns True without adding a line
    ''' when the commission percentage is zero. It returns False only when the commission product
    ''' code is not found. The caller can use the result to stop saving.
    ''' </summary>
    Private Function AddCommissionLine(ByVal iValor As Decimal, ByVal sSerieComision As String) As Boolean
        If GetExpenseCaptureControl().PorcentajeComision = Decimal.Zero Then Return True

        Dim iProducto As Long = AppGlobals.Variables.BuscarCodigoProducto(AppGlobals.Connection, Empresa, GetExpenseCaptureControl().CodigoComision)

        If iProducto = 0 Then
            MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, StringDecoder.GetString(-943717423), 11, String.Empty), MsgBoxStyle.Information, StringDecoder.GetString(-943712925))
            Return False
        End If

        ' A new line is added to the grid first, and CargarLinea then fills it with the commission
        ' product. The celPartida in Objeto only exists after this step, which the With block
        ' relies on.
        Dim oLN As CapturaModule.Captura.capLinea = GetCapturaControl().AgregarLinea(0, True, Nothing, False, 0)
        CargarLinea(iProducto, 0, 1, oLN, False, 0, False, -1)

        With CType(oLN.Objeto, Estructuras.celPartida)
            Dim lComisionOInteres As Decimal = GetExpenseCaptureControl().ValorComision(iValor)
            ' Price is the commission value passed through ComputeNetAmount with the form's
            ' _impuestos. TipoComisionInteres 1 marks the line as a commission, and
            ' AddInterestLine uses 2.
            .Precio = DocumentOperations.ComputeNetAmount(lComisionOInteres, _impuestos)
            .TipoComisionInteres = 1
        End With

        ' The grid cell is set to the new Precio before RecalculateLineTaxes runs for this line's
        ' index.
        oLN.Valor(StringDecoder.GetString(-943655350)) = CType(oLN.Objeto, Estructuras.celPartida).Precio

        RecalculateLineTaxes(oLN.Index)

        ' Desahabilitamos la edición de ciertas celdas en el caso de ser una comisión
        oLN.CeldaEditable(StringDecoder.GetString(-943603841)) = CapturaModule.Captura.celEditable.Nunca
        oLN.CeldaEditable(StringDecoder.GetString(-943706536)) = CapturaModule.Captura.celEditable.Nunca
        oLN.CeldaEditable(StringDecoder.GetString(-943707827)) = CapturaModule.Captura.celEditable.Nunca
        oLN.CeldaEditable(StringDecoder.GetString(-943655350)) = CapturaModule.Captura.celEditable.Nunca
        ' The background colour marks the line as a generated charge.
        oLN.ColorFondoCelda(StringDecoder.GetString(-943692747)) = AppGlobals.ColorPalette.ColorComision

        ' Serie is only overwritten when a series was supplied. An empty string keeps whatever
        ' CargarLinea set.
        If sSerieComision.Length > 0 Then
            CType(oLN.Objeto, Estructuras.celPartida).Serie = sSerieComision
        End If

        Return True
    End Function
    ''' <summary>
    ''' Works like AddCommissionLine but uses the interest product code and ValorIntereses with the
    ''' form's InterestRate. It has no zero-percentage shortcut, so a line is always added when the
    ''' product exists.
    ''' </summary>
    Private Function AddInterestLine(ByVal iValor As Decimal, ByVal sSerieComision As String) As Boolean
        Dim iProducto As Long = AppGlobals.Variables.BuscarCodigoProducto(AppGlobals.Connection, Empresa, GetExpenseCaptureControl().CodigoInteres)
        If iProducto = 0 Then
            MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, StringDecoder.GetString(-943717423), 26, String.Empty), MsgBoxStyle.Information, StringDecoder.GetString(-943712925))
            Return False
        End If

        Dim oLN As CapturaModule.Captura.capLinea = GetCapturaControl().AgregarLinea(0, True, Nothing, False, 0)
        CargarLinea(iProducto, 0, 1, oLN, False, 0, False, -1)

        With CType(oLN.Objeto, Estructuras.celPartida)
            Dim lComisionOInteres As Decimal = GetExpenseCaptureControl().ValorIntereses(iValor, Me.InterestRate)
            .Precio = DocumentOperations.ComputeNetAmount(lComisionOInteres, _impuestos)
            .TipoComisionInteres = 2
        End With
        oLN.Valor(StringDecoder.GetString(-943655350)) = CType(oLN.Objeto, Estructuras.celPartida).Precio
        RecalculateLineTaxes(oLN.Index)

        ' Desahabilitamos la edición de ciertas celdas en el caso de ser un interés
        oLN.CeldaEditable(StringDecoder.GetString(-943603841)) = CapturaModule.Captura.celEditable.Nunca
        oLN.CeldaEditable(StringDecoder.GetString(-943706536)) = CapturaModule.Captura.celEditable.Nunca
        oLN.CeldaEditable(StringDecoder.GetString(-943707827)) = CapturaModule.Captura.celEditable.Nunca
        oLN.CeldaEditable(StringDecoder.GetString(-943655350)) = CapturaModule.Captura.celEditable.Nunca

        oLN.ColorFondoCelda(StringDecoder.GetString(-943692747)) = AppGlobals.ColorPalette.ColorComision

        If sSerieComision.Length > 0 Then
            CType(oLN.Objeto, Estructuras.celPartida).Serie = sSerieComision
        End If

        Return True
    End Function
    ''' <summary>
    ''' Deletes a grid line. When the line came from an earlier movement (IndiceMovimientoOrigen
    ''' above 0), it first runs a statement built around that movement index. Nothing is ignored.
    ''' </summary>
    Private Sub RemoveLine(ByVal oLN As CapturaModule.Captura.capLinea)
        If oLN Is Nothing Then Exit Sub

        ' Descargamos los movimientos asociados
        If CType(oLN.Objeto, Estructuras.celPartida).IndiceMovimientoOrigen > 0 Then
            AppGlobals.Connection.Ejecutar(StringDecoder.GetString(-943611845) & CType(oLN.Objeto, Estructuras.celPartida).IndiceMovimientoOrigen & StringDecoder.GetString(-943703518), False)
        End If

        GetCapturaControl().EliminarLinea(oLN.Index, True)
    End Sub
#End Region
#Region "Ocultar Funciones"
    ''' <summary>
    ''' Overrides the base routine with an empty body, so no functions are hidden for this form.
    ''' </summary>
    Public Overrides Sub OcultarFunciones()

    End Sub
#End Region
#Region "Eventos de los objetos"
    ''' <summary>
    ''' Collects the package lines and opens the inventory form for them. The caller is blocked
    ''' until that form reports it is closed. An empty grid returns before anything is built.
    ''' </summary>
    Private Sub OpenInventoryDialog()
        If GetCapturaControl().TotalLineas() = 0 Then Exit Sub

        Dim oPartida, oPartidaB As Estructuras.celPartida

        Dim cCon As New Collection
        Dim sLlave As String

        For Each cPartida As CapturaModule.Captura.capLinea In GetCapturaControl().Lineas
            ' Lines whose Objeto is Nothing are skipped here, so a blank row does not break the
            ' cast below.
            If cPartida.Objeto Is Nothing Then Continue For

            oPartida = CType(cPartida.Objeto, Estructuras.celPartida)

            If oPartida.TipoProducto = Estructuras.dcTipoObjeto.Paquete Then
                ' Bundles are grouped by product and warehouse; only the first line for each
                ' key is kept, and the quantities of later lines with the same key are added
                ' to it.
                sLlave = oPartida.IndiceProducto & StringDecoder.GetString(-943716936) & oPartida.IndiceAlmacen
                If cCon.Contains(sLlave) Then
                    ' For example, two package lines with the same product and warehouse and
                    ' quantities 2 and 3 give one entry with CantidadMaxima 5. That entry keeps
                    ' the first line's ID and product code.
                    CType(cCon.Item(sLlave), Estructuras.celPartida).CantidadMaxima += CDec(cPartida.Valor(StringDecoder.GetString(-943707827)))
                    Continue For
                End If

                oPartidaB = New Estructuras.celPartida
                With oPartidaB
                    .IndiceProducto = oPartida.IndiceProducto
                    .IndiceGrupoCompatible = oPartida.IndiceGrupoCompatible
                    .IndiceAlmacen = oPartida.IndiceAlmacen
                    .IndiceClasificacion = oPartida.IndiceClasificacion
                    .CodigoProducto = cPartida.Valor(StringDecoder.GetString(-943692747))
                    ' On a new celPartida this starts from the default value, so it simply takes
                    ' the first line's quantity.
                    .CantidadMaxima += CDec(cPartida.Valor(StringDecoder.GetString(-943707827)))
                    .IndicePartida = cPartida.ID
                    .MetodoCosteo = oPartida.MetodoCosteo

                    ' Generamos una partida para capturarla en este documento
                    cCon.Add(oPartidaB, sLlave)
                End With
            End If
        Next

        ' No package lines means the dialog is not opened and message 29 is shown instead.
        If cCon.Count = 0 Then
            MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, StringDecoder.GetString(-943717423), 29, String.Empty), MsgBoxStyle.Information, StringDecoder.GetString(-943712925))
            Exit Sub
        End If

        ' Abrimos la ventana de inventario
        Using ofrmDC As New frm_dcInventario
            With ofrmDC
                .Cargar(Me.Empresa, cCon, GetPersonalControl().IndicePersonal, Me._objectType)

                AppGlobals.Functions.CentrarForma(Me, ofrmDC)
                .ShowInTaskbar = False
                .Show(Me)

                ' Apagamos esta ventana
                Me.GeneralHabilitado(False)
                ' The dialog is shown modeless, so this loop emulates a modal wait. It keeps
                ' pumping messages with DoEvents and sleeping PollIntervalMs until Abierto turns
                ' False, while the form itself stays disabled.
                While .Abierto
                    Application.DoEvents()
                    ' Descansamos un momento el procesador
                    System.Threading.Thread.Sleep(AppGlobals.PollIntervalMs)
                End While
                Me.GeneralHabilitado(True)
            End With
        End Using

        ' Traemos el foco al control de captura de partidas
        GetCapturaControl().Select()
    End Sub
    ''' <summary>
    ''' For each line whose IndiceModelo is above 0, loads that model's row and splits one of its
    ''' columns into a string array. It then ensures a service record exists for every serial or lot
    ''' on the line, for the current customer and address. Rows(0) needs the model row to exist.
    ''' </summary>
    Private Sub RegisterSerialLots()
        Dim oPartida As Estructuras.celPartida

        For Each cPartida As CapturaModule.Captura.capLinea In GetCapturaControl().Lineas
            oPartida = CType(cPartida.Objeto, Estructuras.celPartida)

            If oPartida.IndiceModelo > 0 Then
                Dim cReg() As String = New String() {}
                Using oTabla As Data.DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943502956) & oPartida.IndiceModelo, True)
                    With oTabla.Rows(0)
                        cReg = Split(CStr(.Item(StringDecoder.GetString(-943715989))), StringDecoder.GetString(-943715399))
                    End With
                End Using

                For Each cSerieLote As Estructuras.celSerieLotePedimento In oPartida.ColeccionSerieLotePedimento
                    ServiceEventProcessor.EnsureServiceRecord(Me.Empresa, GetCustomerCodeControl().IndiceDireccion, GetCustomerCodeControl().IndiceCliente, cSerieLote.NumeroSerie, oPartida.IndiceModelo, 0, oPartida.Comentarios, cReg, AppGlobals.Connection)
                Next
            End If
        Next
    End Sub
    ''' <summary>
    ''' Groups the lines marked to create a ticket by their ticket type, keyed by the type index as
    ''' text. It then creates one service document per group.
    ''' </summary>
    Private Sub CreateServiceTickets()
        Dim oPartida As Estructuras.celPartida

        ' Generamos una colección con los indices de tickets con sus partidas para procesarlos en el momento que creamos conveniente
        ' Esto se hace así porque pueden haber más de un ticket de atención por documento
        Dim cColT As New Collection

        For Each cPartida As CapturaModule.Captura.capLinea In GetCapturaControl().Lineas
            oPartida = CType(cPartida.Objeto, Estructuras.celPartida)

            If oPartida.IndiceTipoTicket > 0 And oPartida.CrearTicketAtencion Then
                If Not cColT.Contains(CStr(oPartida.IndiceTipoTicket)) Then
                    cColT.Add(New Collection, CStr(oPartida.IndiceTipoTicket))
                End If

                ' Lines that handle serial numbers take their comments from a different grid cell
                ' than other lines. The comment is stored on the celPartida that is passed on.
                If oPartida.ManejaNumeroSerie = 1 Then
                    oPartida.Comentarios = cPartida.Valor(StringDecoder.GetString(-943661157))
                Else
                    oPartida.Comentarios = cPartida.Valor(StringDecoder.GetString(-943654078))
                End If

                CType(cColT.Item(CStr(oPartida.IndiceTipoTicket)), Collection).Add(oPartida)
            End If
        Next

        ' Ya generados los grupos de partidas por tipo de ticket de atención procedemos a hacerlo
        For Each cColA As Collection In cColT
            ' Each group goes to CreateServiceDocument together with ReferenceIndex and the
            ' current workflow line. The group is cleared afterwards, and the outer collection is
            ' cleared after the loop.
            ServiceEventProcessor.CreateServiceDocument(Me.Empresa, GetCustomerCodeControl().IndiceCliente, GetCustomerCodeControl().IndiceDireccion, cColA, ReferenceIndex, LineaFlujoTrabajo, AppGlobals.Connection)
            cColA.Clear()
        Next

        cColT.Clear()
    End Sub
    ''' <summary>
    ''' Takes dCantidad out of the line's warehouse through QuitarExistencia, which returns the
    ''' previous value used in the updates below. For some audit subtypes, the same quantity is then
    ''' added to a destination warehouse. cCol collects movements from the removal and passes them
    ''' to the addition.
    ''' </summary>
    Private Sub ApplyStockMovement(ByVal oPartida As Estructuras.celPartida, ByVal iProducto As Long, ByVal dCantidad As Decimal, ByVal dFecha As Date, ByVal iModelo As Long)
        Dim dValorAnterior As Decimal

        Dim cCol As New Collection

        dValorAnterior = AppGlobals.Connection.QuitarExistencia(Me.Indice, GetDocumentConceptControl().IndiceConceptoDocumento, oPartida.IndiceProducto, oPartida.IndiceAlmacen, dCantidad, iProducto, oPartida.MetodoCosteo, oPartida.CostoActual, _
                                                   _datosEmpresa.ManejoExistenciaNegativa, dFecha, _objectType, oPartida.ColeccionSerieLotePedimento, cCol, Nothing, Me.Empresa, False, False, 0, False, 0, False, Decimal.Zero, False)

        ' The previous value is written back by a statement keyed on iProducto.
        AppGlobals.Connection.Ejecutar(StringDecoder.GetString(-943502899) & dValorAnterior & StringDecoder.GetString(-943502872) & iProducto & StringDecoder.GetString(-943703518), False)

        ' Corrección Auto-Ajuste 79, quitamos la existencia del facturado
        If _objectType = Estructuras.dcTipoObjeto.Factura And iModelo > 0 Then
            AppGlobals.Connection.Ejecutar(StringDecoder.GetString(-943502899) & dValorAnterior & StringDecoder.GetString(-943703865) & iModelo & StringDecoder.GetString(-943703518), False)
        End If

        ' Verificamos si hay almacen de entrada, en esta función se determinan sólo costos de salidas
        Dim iAE As Long = 0
        ' bv is passed to MostrarAlmacenPartes together with iAE. When it equals 1 afterwards, the
        ' value moved to the destination is zeroed.
        Dim bv As Byte = 0

        ' Verificamos si hay un almacen que reciba esta captura cuando se audita
        If _objectSubType = Estructuras.dcSubTipoObjeto.Auditoria_FusionDeEntrada Then iAE = AppGlobals.Variables.MostrarAlmacenPartes(AppGlobals.Connection, oPartida.IndiceClasificacion, ContextKeyFive, Estructuras.tsSeccion.Almacen_FusionDeEntrada, bv, Date.MinValue, False)
        ' Subtypes other than these three leave iAE at 0, so no stock is added anywhere.
        If _objectSubType = Estructuras.dcSubTipoObjeto.Auditoria_Servicio Or _objectSubType = Estructuras.dcSubTipoObjeto.Auditoria_AsignarPropietario Then iAE = AppGlobals.Variables.MostrarAlmacenPartes(AppGlobals.Connection, oPartida.IndiceClasificacion, 0, Estructuras.tsSeccion.Almacen_Hojalateria, bv, Date.MinValue, False)

        ' Mover la existencia al destino
        If iAE > 0 And iAE <> oPartida.IndiceAlmacen Then
            If dValorAnterior < Decimal.Zero Then dValorAnterior = Decimal.Zero
            If bv = 1 Then dValorAnterior = Decimal.Zero
            AppGlobals.Connection.AgregarExistencia(Me.Indice, GetDocumentConceptControl().IndiceConceptoDocumento, oPartida.IndiceProducto, iAE, dValorAnterior, dCantidad, iProducto, dFecha, _objectType, oPartida.ColeccionSerieLotePedimento, oPartida.ManejaUbicacion, cCol, Me.Empresa, False, False, False)
        End If

    End Sub
    ''' <summary>
    ''' Once the document is validated, it opens another form for this document's index and owner
    ''' type, then closes the entry form. Otherwise it shows message 30 and keeps the form open.
    ''' </summary>
    Private Sub ConfirmAndClose()
        If IsValidated Then
            AppGlobals.OpenFormInstance(GetCustomerCodeControl().IndiceCliente, StringDecoder.GetString(-943663479), Me.Empresa, 0, 214, Me.Indice, 0, 0, (Me.TipoObjetoPropietario), LineaFlujoTrabajo, Nothing, Nothing, Nothing, False, 0, 0, 0)
            Me.Close()
        Else
            MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, StringDecoder.GetString(-943717423), 30, String.Empty), MsgBoxStyle.Information, StringDecoder.GetString(-943712925))
        End If
    End Sub
#End Region
#End Region
End Class
