' Fills the visible rows of a document results grid with details from Documento_View, and hosts
' the filter, sum-row, panel and focus helpers around that grid. Each row's first cell Tag holds a
' pending document index; RefreshRowDetails queries those indexes in one IN list, writes the
' columns, and sets the Tag to 0 so the row is never fetched again. Scrolling restarts Timer1, and
' its tick runs the refresh once scrolling pauses. ImportCapturedLines opens an order form bound
' to the workflow line whose index the write-only property stored, and OnDataChanged adds each
' saved document as a new top row.
Partial Public NotInheritable Class ColumnSetupControl
    Inherits System.Windows.Forms.UserControl

#Region "[Declaraciones]"
    ''' <summary>
    ''' Related-record filter, set together with the other five filters by SetFilters.
    ''' </summary>
    Private _relatedIdFilter As Long
#End Region

#Region "[Eventos]"
    Private Sub RefreshTimerTick(sender As Object, e As System.EventArgs) Handles Timer1.Tick
        ' While the application is flagged as stopped the timer is left running, so the refresh is
        ' retried on the next tick.
        If AppGlobals.Connection.GeneralAplicacionDetenida = True Then Exit Sub

        ' Stopping first makes each scroll pause trigger a single refresh, not a repeating one.
        Me.GetRefreshTimer.Stop()
        Me.RefreshRowDetails(False)
    End Sub
    Private Sub OnGridScrolled(sender As Object, e As ScrollEventArgs) Handles _resultsGrid.Scroll
        ' Stop followed by Start restarts the interval, so continuous scrolling keeps pushing the
        ' refresh back until the grid rests for one full interval.
        Me.GetRefreshTimer.Stop()
        Me.GetRefreshTimer.Start()
    End Sub
#End Region

#Region "[Funciones]"
    Private Sub RefreshRowDetails(todos As Boolean)
        ' An empty grid has no rows to fill.
        If Not Me.ResultsGrid.RowCount > 0 Then Exit Sub

        Dim itm As DataRow, cll As DataGridViewCellCollection
        Dim tpo As DrataLor.Estructuras.dcTipoObjeto
        Dim idc As Integer, ids As String, ItNh As Integer
        Dim vfs As Integer = Me.ResultsGrid.FirstDisplayedScrollingRowIndex()
        Dim vfc As Integer = Me.ResultsGrid.FirstDisplayedScrollingRowIndex() + Me.ResultsGrid.DisplayedRowCount(True) - 1
        ' Server time is read once and used for every day count in the loop below.
        Dim dts As DataTable, dlt As Date = AppGlobals.Connection.HoraServidor()
        Dim cfs As Integer

        If todos = True Then
            vfs = 0 : vfc = Me.ResultsGrid.RowCount - 1
        End If

        ' The "-1" seed lets each id be appended with a leading separator and is stripped again
        ' below.
        ids = "-1"
        For idc = vfs To vfc
            ' A positive first-cell Tag marks a row still waiting for details; a Tag of 0 or
            ' Nothing converts to 0 and is skipped. The id is also copied to the row Tag, which
            ' the matching loop compares against.
            If CLng(Me.ResultsGrid.Rows(idc).Cells(0).Tag) > 0 Then
                ids = ids & ", " & CLng(Me.ResultsGrid.Rows(idc).Cells(0).Tag)
                Me.ResultsGrid.Rows(idc).Tag = CLng(Me.ResultsGrid.Rows(idc).Cells(0).Tag)
            End If
        Next
        ' Turns the list into SQL syntax, e.g. "-1, 5, 9" becomes "(5, 9)".
        ids = ids.Replace("-1, ", "(") & ")"

        ' With no pending rows the seed alone becomes "-1)", and there is nothing to query.
        If ids = "-1)" Then Exit Sub

        If todos = True Then
            Me.UseWaitCursor = True
            ' The progress bar gets one step per 200 grid rows, matching the one Avanzar call made
            ' every 200 result rows below.
            AppGlobals.Functions.IniciarProgreso(1, True, Int(Me.ResultsGrid.Rows.Count / 200), Me.FindForm)
            ' The form stays disabled during a full refresh, because DoEvents below lets queued
            ' input run while the loop is still working.
            Me.FindForm.Enabled = False
        End If

        Try
            ' All pending documents are fetched in one query; the IN list holds only Long values
            ' converted from the row Tags.
            dts = AppGlobals.Connection.Consultar("SELECT * FROM Documento_View WHERE Indice IN " & ids, True)
            cfs = 0
            For Each itm In dts.Rows
                cfs += 1
                If todos = True Then
                    If cfs Mod 200 = 0 Then
                        Application.DoEvents()
                        AppGlobals.Functions.Avanzar()
                    End If
                End If

                ' Each result row is matched against every row in the range, so any row carrying
                ' that document index receives the same values.
                For ItNh = vfs To vfc
                    If CLng(Me.ResultsGrid.Rows(ItNh).Tag) = CLng(itm(clcDocumento.dcCampoIndice)) Then
                        cll = Me.ResultsGrid.Rows(ItNh).Cells
                        cll(clcDocumento.dcColumnaTipoObjeto).Value = AppGlobals.Variables.MostrarTipoObjeto(CLng(itm(clcDocumento.dcCampoTipoObjeto)))
                        cll(clcDocumento.dcColumnaSubTipoObjeto).Value = AppGlobals.Variables.MostrarSubTipoObjeto(CLng(itm(clcDocumento.dcCampoSubTipoObjeto)))
                        If Not itm.IsNull(clcDocumento.dcCampoCodigoCliente) Then
                            ' The stored customer code is passed through
                            ' LicenseManager.DecodeCipherText before display; a null code leaves
                            ' both customer cells untouched.
                            cll(clcDocumento.dcCampoCodigoCliente).Value = LicenseManager.DecodeCipherText(CStr(itm(clcDocumento.dcCampoCodigoCliente)))
                            cll(clcDocumento.dcCampoNombreCliente).Value = itm(clcDocumento.dcCampoNombreCliente)
                        End If
                        cll(clcDocumento.dcColumnaEstado).Value = AppGlobals.Variables.MostrarEstadoDocumento(CType(CByte(itm(clcDocumento.dcCampoEstado)), DrataLor.Estructuras.dcEstadoDocumento))
                        cll(clcDocumento.dcColumnaEstadoSurtido).Value = AppGlobals.Variables.MostrarEstadoSurtido(CInt(itm(clcDocumento.dcCampoEstadoSurtido)))
                        ' Default reference: type code plus document code, with " (cancelado)"
                        ' when the status is 1. The branches below may replace it.
                        cll(clcDocumento.dcCampoReferencia).Value = CStr(itm(clcDocumento.dcCampoTipoObjetoCodigo)) & CStr(itm(clcDocumento.dcCampoDocCodigo)) & CStr(IIf(CByte(itm(clcDocumento.dcCampoEstado)) = 1, " (cancelado)", String.Empty))
                        ' The reference Tag starts at 1. It is lowered to 0 only for a sent record
                        ' when the control's document type is a sale or sale return.
                        cll(clcDocumento.dcCampoReferencia).Tag = 1

                        ' For these four control types, each record's own type picks the columns:
                        ' charge-type records fill Total, while return and credit types fill the
                        ' return total and store a negated price.
                        Select Case Me._objectType
                            Case DrataLor.Estructuras.dcTipoObjeto.Agenda, DrataLor.Estructuras.dcTipoObjeto.OrdenEmbarque, DrataLor.Estructuras.dcTipoObjeto.Pedido, DrataLor.Estructuras.dcTipoObjeto.DevolucionVenta
                                Select Case CInt(itm(clcDocumento.dcCampoTipoObjeto))
                                    Case DrataLor.Estructuras.dcTipoObjeto.Factura, DrataLor.Estructuras.dcTipoObjeto.NotaCargo, DrataLor.Estructuras.dcTipoObjeto.Venta, _
                                         DrataLor.Estructuras.dcTipoObjeto.PrefacturaFiscal, DrataLor.Estructuras.dcTipoObjeto.RemisionSalidaCC, DrataLor.Estructuras.dcTipoObjeto.FacturaPuntoVenta, _
                                         DrataLor.Estructuras.dcTipoObjeto.VentaPuntoVenta, DrataLor.Estructuras.dcTipoObjeto.NotaCargoPuntoVenta, DrataLor.Estructuras.dcTipoObjeto.Corte

                                        ' An unsent record shows the raw expected quantity; a sent
                                        ' one shows it to two decimals inside parentheses.
                                        If CInt(itm(clcDocumento.dcCampoEnviadoRecepcionCC)) = 0 Then
                                            cll(clcDocumento.dcCampoTotal).Value = itm.Item(clcDocumento.dcCampoCantidadEsperada)
                                        Else
                                            cll(clcDocumento.dcCampoTotal).Value = "(" & AppGlobals.Functions.Formato(CType(itm.Item(clcDocumento.dcCampoCantidadEsperada), Decimal), DrataLor.Estructuras.tvTipoCampo.Numero, 2, True) & ")"
                                            Select Case Me._documentType
                                                Case DrataLor.Estructuras.dcTipoObjeto.DevolucionVenta, DrataLor.Estructuras.dcTipoObjeto.DevolucionVentaPuntoVenta, DrataLor.Estructuras.dcTipoObjeto.Venta, DrataLor.Estructuras.dcTipoObjeto.VentaPuntoVenta
                                                    cll(clcDocumento.dcCampoReferencia).Tag = 0
                                            End Select
                                        End If

                                        ' With no external code the internal reference is kept.
                                        ' Otherwise RemisionSalidaCC keeps it and moves the
                                        ' external code and branch into Origen, Factura keeps the
                                        ' reference set above, and every other type shows the
                                        ' external code, adding " de " and the branch when more
                                        ' than one print copy is recorded.
                                        If CStr(itm(clcDocumento.dcCampoDocCodigoExterno)).Length = 0 Then
                                            cll(clcDocumento.dcCampoReferencia).Value = CStr(itm(clcDocumento.dcCampoTipoObjetoCodigo)) & CStr(itm(clcDocumento.dcCampoDocCodigo)) & CStr(IIf(CByte(itm(clcDocumento.dcCampoEstado)) = 1, " (cancelado)", String.Empty))
                                        Else
                                            Select Case Me._documentType
                                                Case DrataLor.Estructuras.dcTipoObjeto.RemisionSalidaCC
                                                    cll(clcDocumento.dcCampoReferencia).Value = CStr(itm(clcDocumento.dcCampoTipoObjetoCodigo)) & CStr(itm(clcDocumento.dcCampoDocCodigo)) & CStr(IIf(CByte(itm(clcDocumento.dcCampoEstado)) = 1, " (cancelado)", String.Empty))
                                                    cll(clcDocumento.dcCampoOrigen).Value = CStr(itm(clcDocumento.dcCampoDocCodigoExterno)) & " de " & CStr(itm(clcDocumento.dcCampoNombreSucursalSC))
                                                Case DrataLor.Estructuras.dcTipoObjeto.Factura
                                                Case Else
                                                    If CInt(itm(clcDocumento.dcCampoNumeroCopiasImp)) > 1 Then
                                                        cll(clcDocumento.dcCampoReferencia).Value = CStr(itm(clcDocumento.dcCampoDocCodigoExterno)) & " de " & CStr(itm(clcDocumento.dcCampoNombreSucursalSC))
                                                    Else
                                                        cll(clcDocumento.dcCampoReferencia).Value = CStr(itm(clcDocumento.dcCampoDocCodigoExterno))
                                                    End If
                                            End Select
                                        End If

                                        ' Charge-type records store the price Tag as positive; the
                                        ' return branch below stores its negative.
                                        cll(clcDocumento.dcColumnaPrecio).Tag = CDec(itm(clcDocumento.dcCampoPrecio))
                                    Case DrataLor.Estructuras.dcTipoObjeto.NotaCredito, DrataLor.Estructuras.dcTipoObjeto.DevolucionCliente, DrataLor.Estructuras.dcTipoObjeto.DevolucionVenta, _
                                         DrataLor.Estructuras.dcTipoObjeto.DevolucionCompra, DrataLor.Estructuras.dcTipoObjeto.EntradaTraspasoCC, DrataLor.Estructuras.dcTipoObjeto.NotaCreditoPuntoVenta, _
                                         DrataLor.Estructuras.dcTipoObjeto.DevolucionClientePuntoVenta, DrataLor.Estructuras.dcTipoObjeto.DevolucionVentaPuntoVenta, DrataLor.Estructuras.dcTipoObjeto.CorteAlmacen

                                        If CInt(itm(clcDocumento.dcCampoEnviadoRecepcionCC)) = 0 Then
                                            cll(clcDocumento.dcCampoTotalDevolucion).Value = itm.Item(clcDocumento.dcCampoCantidadEsperada)
                                        Else
                                            cll(clcDocumento.dcCampoTotalDevolucion).Value = "(" & AppGlobals.Functions.Formato(CType(itm.Item(clcDocumento.dcCampoCantidadEsperada), Decimal), DrataLor.Estructuras.tvTipoCampo.Numero, 2, True) & ")"
                                            Select Case Me._documentType
                                                Case DrataLor.Estructuras.dcTipoObjeto.DevolucionVenta, DrataLor.Estructuras.dcTipoObjeto.DevolucionVentaPuntoVenta, DrataLor.Estructuras.dcTipoObjeto.Venta, DrataLor.Estructuras.dcTipoObjeto.VentaPuntoVenta
                                                    cll(clcDocumento.dcCampoReferencia).Tag = 0
                                            End Select
                                        End If

                                        If CStr(itm(clcDocumento.dcCampoDocCodigoExterno)).Length = 0 Then
                                            cll(clcDocumento.dcCampoReferencia).Value = CStr(itm(clcDocumento.dcCampoTipoObjetoCodigo)) & CStr(itm(clcDocumento.dcCampoDocCodigo)) & CStr(IIf(CByte(itm(clcDocumento.dcCampoEstado)) = 1, " (cancelado)", String.Empty))
                                        Else
                                            Select Case Me._documentType
                                                Case DrataLor.Estructuras.dcTipoObjeto.RemisionSalidaCC
                                                    cll(clcDocumento.dcCampoReferencia).Value = CStr(itm(clcDocumento.dcCampoTipoObjetoCodigo)) & CStr(itm(clcDocumento.dcCampoDocCodigo)) & CStr(IIf(CByte(itm(clcDocumento.dcCampoEstado)) = 1, " (cancelado)", String.Empty))
                                                    cll(clcDocumento.dcCampoOrigen).Value = CStr(itm(clcDocumento.dcCampoDocCodigoExterno)) & " de " & CStr(itm(clcDocumento.dcCampoNombreSucursalSC))
                                                Case DrataLor.Estructuras.dcTipoObjeto.Factura
                                                Case Else
                                                    If CInt(itm(clcDocumento.dcCampoNumeroCopiasImp)) > 1 Then
                                                        cll(clcDocumento.dcCampoReferencia).Value = CStr(itm(clcDocumento.dcCampoDocCodigoExterno)) & " de " & CStr(itm(clcDocumento.dcCampoNombreSucursalSC))
                                                    Else
                                                        cll(clcDocumento.dcCampoReferencia).Value = CStr(itm(clcDocumento.dcCampoDocCodigoExterno))
                                                    End If
                                            End Select
                                        End If

                                        ' Same price as the Value written below, but negated in
                                        ' the Tag for return and credit records.
                                        cll(clcDocumento.dcColumnaPrecio).Tag = -CDec(itm(clcDocumento.dcCampoPrecio))
                                End Select
                                ' Written for every record under these control types, including
                                ' records whose type matches neither inner list.
                                cll(clcDocumento.dcCampoProductosDevueltos).Value = itm(clcDocumento.dcCampoCantidadEsperada)
                            Case Else
                                ' Here the control's own document type, not the record's type,
                                ' picks how the quantity is shown.
                                tpo = Me._documentType

                                Select Case tpo
                                    Case DrataLor.Estructuras.dcTipoObjeto.Venta, DrataLor.Estructuras.dcTipoObjeto.NotaCargo, DrataLor.Estructuras.dcTipoObjeto.VentaPuntoVenta, DrataLor.Estructuras.dcTipoObjeto.NotaCargoPuntoVenta
                                        If CInt(itm(clcDocumento.dcCampoEnviadoRecepcionCC)) = 0 Then
                                            cll(clcDocumento.dcCampoProductosDevueltos).Value = itm.Item(clcDocumento.dcCampoCantidadEsperada)
                                        Else
                                            cll(clcDocumento.dcCampoProductosDevueltos).Value = "(" & AppGlobals.Functions.Formato(CType(itm.Item(clcDocumento.dcCampoCantidadEsperada), Decimal), DrataLor.Estructuras.tvTipoCampo.Numero, 2, True) & ")"
                                            Select Case Me._documentType
                                                Case DrataLor.Estructuras.dcTipoObjeto.DevolucionVenta, DrataLor.Estructuras.dcTipoObjeto.DevolucionVentaPuntoVenta, DrataLor.Estructuras.dcTipoObjeto.Venta, DrataLor.Estructuras.dcTipoObjeto.VentaPuntoVenta
                                                    cll(clcDocumento.dcCampoReferencia).Tag = 0
                                            End Select
                                        End If
                                    Case DrataLor.Estructuras.dcTipoObjeto.DevolucionVenta, DrataLor.Estructuras.dcTipoObjeto.DevolucionVentaPuntoVenta, DrataLor.Estructuras.dcTipoObjeto.DevolucionCliente, DrataLor.Estructuras.dcTipoObjeto.DevolucionClientePuntoVenta, _
                                         DrataLor.Estructuras.dcTipoObjeto.NotaCredito, DrataLor.Estructuras.dcTipoObjeto.NotaCreditoPuntoVenta, DrataLor.Estructuras.dcTipoObjeto.EntradaTraspasoCC
                                        If CInt(itm(clcDocumento.dcCampoEnviadoRecepcionCC)) = 0 Then
                                            cll(clcDocumento.dcCampoProductosDevueltos).Value = itm.Item(clcDocumento.dcCampoCantidadEsperada)
                                        Else
                                            cll(clcDocumento.dcCampoProductosDevueltos).Value = "(" & AppGlobals.Functions.Formato(CType(itm.Item(clcDocumento.dcCampoCantidadEsperada), Decimal), DrataLor.Estructuras.tvTipoCampo.Numero, 2, True) & ")"
                                            Select Case Me._documentType
                                                Case DrataLor.Estructuras.dcTipoObjeto.DevolucionVenta, DrataLor.Estructuras.dcTipoObjeto.DevolucionVentaPuntoVenta, DrataLor.Estructuras.dcTipoObjeto.Venta, DrataLor.Estructuras.dcTipoObjeto.VentaPuntoVenta
                                                    cll(clcDocumento.dcCampoReferencia).Tag = 0
                                            End Select
                                        End If
                                    ' Any other control type always shows the raw quantity, with
                                    ' no parentheses or Tag change.
                                    Case Else
                                        cll(clcDocumento.dcCampoProductosDevueltos).Value = itm.Item(clcDocumento.dcCampoCantidadEsperada)
                                End Select

                                cll(clcDocumento.dcColumnaPrecio).Tag = CDec(itm(clcDocumento.dcCampoPrecio))
                        End Select

                        ' The price Value stays unsigned in every branch; only the Tag above
                        ' carries the sign.
                        cll(clcDocumento.dcColumnaPrecio).Value = itm.Item(clcDocumento.dcCampoPrecio)
                        cll(clcDocumento.dcColumnaFechaCaptura).Value = itm.Item(clcDocumento.dcCampoFechaCaptura)

                        ' Movement date is shown only for sales, and for invoices that have not
                        ' been sent.
                        Select Case CType(itm(clcDocumento.dcCampoTipoObjeto), DrataLor.Estructuras.dcTipoObjeto)
                            Case DrataLor.Estructuras.dcTipoObjeto.VentaPuntoVenta, DrataLor.Estructuras.dcTipoObjeto.Venta
                                cll(clcDocumento.dcColumnaFechaMovimiento).Value = itm.Item(clcDocumento.dcCampoFechaMovimiento)
                            Case DrataLor.Estructuras.dcTipoObjeto.Factura
                                If CInt(itm(clcDocumento.dcCampoEnviadoRecepcionCC)) = 0 Then
                                    cll(clcDocumento.dcColumnaFechaMovimiento).Value = itm.Item(clcDocumento.dcCampoFechaMovimiento)
                                End If
                            Case DrataLor.Estructuras.dcTipoObjeto.ProduccionEsperada
                                ' Overwrites the supply status set earlier, shifting the
                                ' production state by 2. Example: production state 1 is shown as
                                ' supply status 3.
                                cll(clcDocumento.dcColumnaEstadoSurtido).Value = AppGlobals.Variables.MostrarEstadoSurtido(CInt(itm(clcDocumento.dcCampoEstadoProduccion)) + 2)
                        End Select

                        cll(clcDocumento.dcCampoFechaFirmado).Value = itm.Item(clcDocumento.dcCampoFechaFirmado)
                        cll(clcDocumento.dcCampoComentario).Value = itm.Item(clcDocumento.dcCampoComentario)
                        cll(clcDocumento.dcColumnaUsuario).Value = itm.Item(clcDocumento.dcCampoUsuario)

                        ' Sales with the separated flag show the separated date, and invoices show
                        ' it only when also stamped; all others in these types show whole days
                        ' from the movement date to server time. Example: a movement 10 days
                        ' before the server time shows 10.
                        Select Case CType(itm(clcDocumento.dcCampoTipoObjeto), DrataLor.Estructuras.dcTipoObjeto)
                            Case DrataLor.Estructuras.dcTipoObjeto.Venta, DrataLor.Estructuras.dcTipoObjeto.VentaPuntoVenta
                                If CByte(itm(clcDocumento.dcCampoSeparado)) = 1 Then
                                    cll(clcDocumento.dcColumnaFechaSeparado).Value = itm.Item(clcDocumento.dcCampoFechaSeparado)
                                Else
                                    cll(clcDocumento.dcCampoDiasSeparado).Value = DateDiff("d", CDate(itm(clcDocumento.dcCampoFechaMovimiento)), dlt)
                                End If
                            Case DrataLor.Estructuras.dcTipoObjeto.Factura, DrataLor.Estructuras.dcTipoObjeto.FacturaPuntoVenta
                                If CByte(itm(clcDocumento.dcCampoSeparado)) = 1 And CByte(itm(clcDocumento.dcCampoTimbrado)) = 1 Then
                                    cll(clcDocumento.dcColumnaFechaSeparado).Value = itm.Item(clcDocumento.dcCampoFechaSeparado)
                                Else
                                    cll(clcDocumento.dcCampoDiasSeparado).Value = DateDiff("d", CDate(itm(clcDocumento.dcCampoFechaMovimiento)), dlt)
                                End If
                        End Select

                        cll = Nothing
                        ' Clearing the first-cell Tag marks the row as filled, so later refreshes
                        ' leave it out of the IN list.
                        Me.ResultsGrid.Rows(ItNh).Cells(0).Tag = 0
                    End If
                Next
            Next
        Finally
            ' If the query throws, dts is still Nothing, so only a table that was actually
            ' returned is disposed.
            If dts IsNot Nothing Then dts.Dispose()

            ' Undoes the wait cursor, progress display and disabled form even when the refresh
            ' fails.
            If todos = True Then
                Me.UseWaitCursor = False
                AppGlobals.Functions.TerminarProgreso()
                Me.FindForm.Enabled = True
                Me.FindForm.Activate()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Passed as the save callback in ImportCapturedLines. Only a saved document is added as a new
    ''' top row.
    ''' </summary>
    Private Sub OnDataChanged(indice As Long, guardado As Boolean)
        If guardado = False Then Exit Sub

        Me.InsertTopRow(indice)
    End Sub
#End Region

    ''' <summary>
    ''' Must be set before ImportCapturedLines, which builds its workflow line from this index.
    ''' </summary>
    Public WriteOnly Property AplicarIndiceProcesoLineaFlujoTrabajo() As Long
        Set(ByVal value As Long)
            Me._filterId = value
        End Set
    End Property
    ''' <summary>
    ''' Opens an order form for the stored workflow line's customer and copies each captured line
    ''' whose select field is 1 as a new order line. The quantity comes from the capture, and the
    ''' product index and unit factor come from the line's item. Taxes are recalculated per line,
    ''' and the form is left in modifying state.
    ''' </summary>
    Public Sub ImportCapturedLines(captura As objCaptura.Captura)
        Dim lna As New DrataLor.clsLineaFlujoTrabajo(Me._filterId, AppGlobals.Connection)
        Dim frm As DocumentEntryForm = AppGlobals.OpenFormInstance(0, "Pedido", Me._contextId, 0, 201, 0, lna.IndiceCliente, 0, DrataLor.Estructuras.dcTipoObjeto.Pedido, lna, Nothing, AddressOf Me.OnDataChanged, Nothing, False, 0, 0, 0)

        ' Grid state is switched on for the bulk load and switched back off once all lines are
        ' added.
        frm.SetGridState(True, True)
        For Each lin As objCaptura.Captura.capLinea In captura.Lineas
            If CByte(lin.Valor(objCaptura.Captura.dcNombreCampoSeleccionar)) = 1 Then
                Dim cnc As DrataLor.Estructuras.celPartida = lin.Objeto
                Dim nlm As objCaptura.Captura.capLinea

                ' A blank line is added first, and CargarLinea loads the looked-up product into it
                ' with the captured quantity.
                nlm = frm.CargarLinea(AppGlobals.Variables.BuscarIndiceIndiceProducto(AppGlobals.Connection, cnc.IndiceProducto), 0, CDec(lin.Valor(objCaptura.Captura.dcNombreCampoCantidad)), frm.GetCapturaControl.AgregarLinea(0, False, Nothing, False, 0), False, cnc.IndiceProducto_FactorUnidad, False, -1)
                frm.RecalculateLineTaxes(nlm.Index)
                nlm = Nothing
            End If
        Next
        frm.SetGridState(False, False)
        frm.ObtenerFichas.BotonModificando(1) = True
    End Sub
    ''' <summary>
    ''' Only stores the six filters; records are not reloaded here.
    ''' </summary>
    Public Sub SetFilters(documentId As Long, customerId As Long, relatedId As Long, lastIndex As Long, firstIndex As Long, periodId As Long)
        Me._documentIdFilter = documentId
        Me._customerIdFilter = customerId
        Me._relatedIdFilter = relatedId
        Me._lastIndex = lastIndex
        Me._firstIndex = firstIndex
        Me._periodIdFilter = periodId
    End Sub

    ''' <summary>
    ''' True appends a "Suma" row and totals the quantity and "Total" columns into it; False removes
    ''' the last row, so it expects the sum row to be last.
    ''' </summary>
    Private Sub UpdateSumRow(agregar As Boolean)
        Dim ncl() As String, cll() As String

        If agregar = True Then
            Call AppGlobals.Functions.AgregarLineaSuma(Me.ResultsGrid, "Suma", 2)
            ncl = {"Cantidad", "0", DrataLor.clsConstantes.dcStringFormatoDecimales, "0"}
            cll = {"Total"}
            Call AppGlobals.Functions.ProcesarColumnaSuma(Me.ResultsGrid, ncl, Me.ResultsGrid.RowCount - 1, "Subtipo_Objeto", 0, cll)
        Else
            With Me.ResultsGrid
                ' Dropping RowCount by one discards the final row.
                .RowCount = .RowCount - 1
            End With
        End If
    End Sub
    ''' <summary>
    ''' Both arguments are ignored; the list is reloaded with the reference filter and no search
    ''' text.
    ''' </summary>
    Private Sub ResetFilter(ByRef grid As DataGridView, ByRef barra As ToolStrip)
        Me.LoadRecords(DrataLor.Estructuras.grTipoFiltro.Referencia, String.Empty)
    End Sub
    Public Sub FocusSearch()
        Me.GetSearchBox().DarFoco(String.Empty, False)
    End Sub
    ''' <summary>
    ''' The flag is ignored; the grid is always selected.
    ''' </summary>
    Private Sub SelectGrid(seleccionar As Boolean)
        Me.ResultsGrid.Select()
    End Sub
    ''' <summary>
    ''' Looks for a "pnl_" panel only among direct children, then places it at the position the
    ''' command bar gives for that name and width, shows it and brings it to the front.
    ''' </summary>
    Private Sub ShowControlAt(nombre As String)
        Dim ctl As Control = Me.Controls.Find("pnl_" & nombre, False)(0)

        ctl.Select()

        Dim pnt As Point = Me.GetCommandBar().Posicion(nombre, ctl.Width)
        If ctl IsNot Nothing Then ctl.Location = pnt : ctl.Show() : ctl.BringToFront()
    End Sub
    Private Sub HideControls()
        Me.HideNamedControls(False)
    End Sub
    ''' <summary>
    ''' Hides every direct-child Panel whose name contains "pnl_". The command bar's last-shown name
    ''' is cleared only on request; HideControls keeps it.
    ''' </summary>
    Private Sub HideNamedControls(limpiarUltimo As Boolean)
        For Each ctl As Control In Me.Controls
            Dim pnl As Control = ctl

            If TypeOf pnl Is Panel Then
                If pnl.Name.Contains("pnl_") Then pnl.Hide()
            End If
        Next
        If limpiarUltimo = True Then Me.GetCommandBar().UltimoMostrado = String.Empty
    End Sub
    Public Sub FocusGrid()
        AppGlobals.Functions.DarFoco(Me.ResultsGrid, False)
    End Sub

End Class
