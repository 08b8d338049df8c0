' Reconciles stock reservations and related quantities after a document line is saved, choosing
' its work by document kind inside one function, ApartarExistencia. Orders and invoices accumulate
' requested, reserved and invoiced quantities in a tblpdpedidos row. Shipping orders shrink the
' linked tblincpedidos line. Purchase orders, purchases and receipts update tblcpordencompra or
' tblcmmovimientos rows. Along the way, series, lot or customs entries move STMExistencia of their
' stock movement up, capped at STMCantidadRecepcion, or down, floored at zero. Named tables such
' as "Apartados" are loaded with QueryNamed, edited in memory and then passed to ResolveSave under
' the same name, so load, edit and save must keep that order; the Procesado flag on collection
' items and the ByRef pedido array carry state across calls.
Imports MySql.Data.MySqlClient
Imports DrataLor.Estructuras

Partial Public Class clsConexion : Implements IDisposable
#Region " Apartados "
    ''' <summary>
    ''' Returns the PDPedido value of the tblpdpedidos row in the Pedido branch and 0 in every other
    ''' branch. mIndicePartidaAnterior picks the existing row to update in the Factura, OrdenCompra,
    ''' Compra and Entrada branches, and helps find the shipping line in OrdenEmbarque.
    ''' mIndicePedidosAplicados is grown in place so the caller sees which pedido references were
    ''' touched. The default FechaEntrega is the earliest Date value.
    ''' </summary>
    Public Function ApartarExistencia(ByVal mTipoObjeto As dcTipoObjeto, ByVal mEmpresa As Long, ByVal mIndiceAlmacen As Long, _
           ByVal mIndiceDocumento As Long, ByVal mIndiceProducto As Long, ByVal mIndiceCliente As Long, ByVal mIndicePartida As Long, _
           ByVal mCantidadSolicitada As Decimal, ByVal mCantidadApartada As Decimal, _
           ByVal ColeccionSerieLotePedimento As Collection, ByVal mFecha As Date, _
           ByVal mIndicePartidaAnterior As Long, ByVal mCantidadFacturada As Decimal, ByVal mCantidadEntregada As Decimal, _
           ByRef mIndicePedidosAplicados() As Long, Optional ByVal ManejaNumeroSerie As Byte = 0, _
           Optional ByVal UltimoCosto As Decimal = 0.0, _
           Optional ByVal FechaEntrega As Date = #12:00:00 AM#, _
           Optional ByVal IndiceOrdenCompra As Long = 0) As Long

        ' Holds the order row in the Pedido and Factura branches and is reused in the Compra
        ' branch for each new series row.
        Dim CurrentRow As DataRow = Nothing
        ApartarExistencia = 0
        ' Quantities are normalized before use. Reserved is capped at requested, and anything
        ' under 0.1 becomes zero. With requested 5 and reserved 7, reserved becomes 5; with
        ' reserved 0.05 it becomes 0.
        If mTipoObjeto = dcTipoObjeto.Pedido Then
            If mCantidadApartada > mCantidadSolicitada Then mCantidadApartada = mCantidadSolicitada
            If mCantidadApartada < 0.1D Then mCantidadApartada = 0.0
            If mCantidadSolicitada < 0.1D Then mCantidadSolicitada = 0.0
            ' The order row is located by its PDIndice, which is the partida index passed in.
            With Me.QueryNamed("SELECT * FROM tblpdpedidos WHERE PDIndice = " & CStr(mIndicePartida), "Apartados", True, False)
                Try
                    ' No row for this partida yet: a new row is built with zero invoiced,
                    ' delivered and purchase-order quantities and an empty series list, and it
                    ' stores the normalized quantities as given.
                    If .Rows.Count = 0 Then
                        CurrentRow = .NewRow
                        .Rows.Add(CurrentRow)
                        CurrentRow.Item("PDEmpresa") = mEmpresa
                        CurrentRow.Item("PDAlmacen") = mIndiceAlmacen
                        CurrentRow.Item("PDProducto") = mIndiceProducto
                        CurrentRow.Item("PDCliente") = mIndiceCliente
                        CurrentRow.Item("PDDocumento") = mIndiceDocumento
                        CurrentRow.Item("PDIndice") = mIndicePartida
                        CurrentRow.Item("PDFactura") = 0
                        CurrentRow.Item("PDCantidadFactura") = 0
                        ' Quantities are stored rounded to six decimal places everywhere in this
                        ' function.
                        CurrentRow.Item("PDCantidad") = Math.Round(mCantidadSolicitada, 6)
                        CurrentRow.Item("PDApartada") = Math.Round(mCantidadApartada, 6)
                        CurrentRow.Item("PDFacturada") = 0D
                        CurrentRow.Item("PDNumerosSerie") = String.Empty
                        CurrentRow.Item("PDCantidadOrdenCompra") = 0D
                        CurrentRow.Item("PDEntregada") = 0
                    Else
                        ' Existing row: the incoming quantities are added to the stored ones, and
                        ' reserved is capped at the new total. Stored PDCantidad 10 and PDApartada
                        ' 4, plus requested 2 and reserved 3, give 12 and 7. With a stored
                        ' PDApartada of 11 instead, the sum of 14 would be capped to 12.
                        CurrentRow = .Rows(0)
                        mCantidadSolicitada += CDec(CurrentRow.Item("PDCantidad"))
                        CurrentRow.Item("PDCantidad") = Math.Round(mCantidadSolicitada, 6)
                        mCantidadApartada += CDec(CurrentRow.Item("PDApartada"))
                        If mCantidadApartada > CDec(CurrentRow.Item("PDCantidad")) Then mCantidadApartada = CDec(CurrentRow.Item("PDCantidad"))
                        CurrentRow.Item("PDApartada") = Math.Round(mCantidadApartada, 6)
                    End If
                    ' Both date columns are refreshed on every call, whether the row is new or
                    ' not; PDFechaSerie keeps only the day part.
                    CurrentRow.Item("PDFechaApartado") = mFecha
                    CurrentRow.Item("PDFechaSerie") = mFecha.Date
                    Me.ResolveSave("Apartados", True)
                    ' PDPedido is never written here. It is read after ResolveSave has run, so the
                    ' function returns whatever the row holds once saved.
                    ApartarExistencia = CLng(CurrentRow.Item("PDPedido"))
                Finally
                    .Dispose()
                End Try
            End With
            ' In the Pedido branch, each series, lot or customs entry puts its quantity back into
            ' the stock movement it came from. An entry with no movement index gets one from
            ' LocalizarIndiceMovimientoEntrada, and that index is written back onto the item in
            ' the caller's collection.
            If ColeccionSerieLotePedimento.Count > 0 Then
                For Each Item As celSerieLotePedimento In ColeccionSerieLotePedimento
                    If Item.IndiceMovimientoEntrada = 0 Then Item.IndiceMovimientoEntrada = LocalizarIndiceMovimientoEntrada(Item, mIndiceProducto)
                    With Me.QueryNamed("SELECT * FROM tblistmovimientos WHERE STMindice = " & CStr(Item.IndiceMovimientoEntrada), "Apartados", True, False)
                        Try
                            ' A movement index that matches no row leaves nothing to change, but
                            ' ResolveSave is still called for the entry.
                            If .Rows.Count > 0 Then
                                With .Rows(0)
                                    .Item("STMExistencia") = Math.Round(CDec(.Item("STMExistencia")) + Item.Cantidad, 6)
                                    'Si por alguna razon el usuario disminuye la cantidad despues de haberla surtido
                                    'OrdenEmbarque, entonces la existencia se establece con un valor maximo = STMCantidadRecepcion
                                    If CDec(.Item("STMExistencia")) > CDec(.Item("STMCantidadRecepcion")) Then .Item("STMExistencia") = Math.Round(CDec(.Item("STMCantidadRecepcion")), 6)
                                End With
                            End If
                            ' Saved once per entry, so each movement is written before the next
                            ' entry is looked up.
                            Me.ResolveSave("Apartados", True)
                        Finally
                            .Dispose()
                        End Try
                    End With
                Next
            End If
        ElseIf mTipoObjeto = dcTipoObjeto.Factura Then
            ' Same normalization as in the Pedido branch. Requested and reserved are stored only
            ' when the row is created; an existing row gets only its invoiced quantity updated.
            If mCantidadApartada > mCantidadSolicitada Then mCantidadApartada = mCantidadSolicitada
            If mCantidadApartada < 0.1D Then mCantidadApartada = 0.0
            If mCantidadSolicitada < 0.1D Then mCantidadSolicitada = 0.0
            Dim nuevo As Boolean = False
            ' The order row is looked up by mIndicePartidaAnterior, the line the invoice derives
            ' from. nuevo records whether the row had to be created, and the series step below
            ' depends on it.
            With Me.QueryNamed("SELECT * FROM tblpdpedidos WHERE PDIndice = " & CStr(mIndicePartidaAnterior), "Apartados", False, False)
                Try
                    If .Rows.Count = 0 Then
                        CurrentRow = .NewRow
                        .Rows.Add(CurrentRow)
                        CurrentRow.Item("PDEmpresa") = mEmpresa
                        CurrentRow.Item("PDAlmacen") = mIndiceAlmacen
                        CurrentRow.Item("PDProducto") = mIndiceProducto
                        CurrentRow.Item("PDCliente") = mIndiceCliente
                        ' A row created from an invoice has no order document or index.
                        ' PDDocumento and PDIndice are 0, PDFactura holds the invoice document,
                        ' and PDCantidadFactura receives the invoice partida index.
                        CurrentRow.Item("PDDocumento") = 0
                        CurrentRow.Item("PDIndice") = 0
                        CurrentRow.Item("PDFactura") = mIndiceDocumento
                        CurrentRow.Item("PDCantidadFactura") = mIndicePartida
                        CurrentRow.Item("PDCantidad") = Math.Round(mCantidadSolicitada, 6)
                        CurrentRow.Item("PDApartada") = Math.Round(mCantidadApartada, 6)
                        CurrentRow.Item("PDFechaApartado") = mFecha
                        CurrentRow.Item("PDFechaSerie") = mFecha.Date
                        CurrentRow.Item("PDNumerosSerie") = String.Empty
                        CurrentRow.Item("PDCantidadOrdenCompra") = 0D
                        CurrentRow.Item("PDEntregada") = 0
                        nuevo = True
                    Else
                        CurrentRow = .Rows(0)
                        nuevo = False
                        ' For an existing row, the invoiced quantity is added to PDFacturada and
                        ' capped at PDCantidad: a stored 6 plus 5 on a quantity of 10 stores 10. A
                        ' new row takes mCantidadFacturada as given, without the cap.
                        mCantidadFacturada += CDec(CurrentRow.Item("PDFacturada"))
                        If mCantidadFacturada > CDec(CurrentRow.Item("PDCantidad")) Then mCantidadFacturada = CDec(CurrentRow.Item("PDCantidad"))
                    End If
                    CurrentRow.Item("PDFacturada") = Math.Round(mCantidadFacturada, 6)
                    Me.ResolveSave("Apartados", True)
                Finally
                    .Dispose()
                End Try
            End With

            ' Stock is returned for the entries only when the order row was just created or the
            ' product tracks serial numbers. Otherwise, an existing row's movements are left
            ' untouched.
            If ColeccionSerieLotePedimento.Count > 0 And (nuevo Or ManejaNumeroSerie = 1) Then
                For Each Item As celSerieLotePedimento In ColeccionSerieLotePedimento
                    If Item.IndiceMovimientoEntrada = 0 Then Item.IndiceMovimientoEntrada = LocalizarIndiceMovimientoEntrada(Item, mIndiceProducto)
                    With Me.QueryNamed("SELECT * FROM tblistmovimientos WHERE STMindice = " & CStr(Item.IndiceMovimientoEntrada), "Apartados", True, False)
                        Try
                            If .Rows.Count > 0 Then
                                With .Rows(0)
                                    .Item("STMExistencia") = Math.Round(CDec(.Item("STMExistencia")) + Item.Cantidad, 6)
                                    'Si por alguna razon el usuario disminuye la cantidad despues de haberla surtido
                                    'OrdenEmbarque, entonces la existencia se establece con un valor maximo = STMCantidadRecepcion
                                    If CDec(.Item("STMExistencia")) > CDec(.Item("STMCantidadRecepcion")) Then .Item("STMExistencia") = Math.Round(CDec(.Item("STMCantidadRecepcion")), 6)
                                End With
                            End If
                            Me.ResolveSave("Apartados", True)
                        Finally
                            .Dispose()
                        End Try
                    End With
                Next
            End If

        ElseIf mTipoObjeto = dcTipoObjeto.OrdenEmbarque Then
            ' In the shipping branch, each entry is taken out of its stock movement and floored at
            ' zero: an existence of 3 minus 5 stores 0.
            If ColeccionSerieLotePedimento.Count > 0 Then
                For Each Item As celSerieLotePedimento In ColeccionSerieLotePedimento
                    If Item.IndiceMovimientoEntrada = 0 Then Item.IndiceMovimientoEntrada = LocalizarIndiceMovimientoEntrada(Item, mIndiceProducto)
                    With Me.QueryNamed("SELECT * FROM tblistmovimientos WHERE STMindice = " & CStr(Item.IndiceMovimientoEntrada), "Apartados", True, False)
                        Try
                            With .Rows(0)
                                .Item("STMExistencia") = Math.Round(CDec(.Item("STMExistencia")) - Item.Cantidad, 6)
                                If CDec(.Item("STMExistencia")) < 0 Then .Item("STMExistencia") = 0D
                            End With
                            Me.ResolveSave("Apartados", True)
                        Finally
                            .Dispose()
                        End Try
                    End With
                Next
            End If

            ' mIndiceProductoOrdenEmbarque is set only when the shipping line drops to zero, and
            ' it drives the extension delete below. mIndiceOrdenEmbarque keeps the shipment index
            ' for the series step.
            Dim mIndiceProductoOrdenEmbarque As Long = 0
            Dim mIndiceOrdenEmbarque As Long = 0
            Dim mSQLPartidaOrdenEmbarque As String
            ' With a previous partida, tblcsconexionctr may link it to a pedido concept. A
            ' positive CNCTRIpedido selects the tblincpedidos line by that index; otherwise the
            ' line is found by its INPremision. Without a previous partida, a UNION of two joins
            ' finds the shipment row whose line matches mIndicePartida either as INPpedido or as
            ' INPindice, and it exposes INRindice under the INPindice alias so the code below
            ' reads it by that name.
            If mIndicePartidaAnterior > 0 Then
                With Me.FillDataTable("SELECT * FROM tblcsconexionctr INNER JOIN tblinconceptos ON tblcsconexionctr.CNCTRIpedido = tblinconceptos.INCindice WHERE CNCTRIremision = " & CStr(mIndicePartidaAnterior), True)
                    Try
                        If .Rows.Count > 0 AndAlso CLng(.Rows(0).Item("CNCTRIpedido")) > 0 Then
                            mSQLPartidaOrdenEmbarque = "SELECT * FROM tblincpedidos WHERE INPindice = " & CStr(CLng(.Rows(0).Item("CNCTRIpedido")))
                        Else
                            mSQLPartidaOrdenEmbarque = "SELECT * FROM tblincpedidos WHERE INPremision = " & CStr(mIndicePartidaAnterior)
                        End If
                    Finally
                        .Dispose()
                    End Try
                End With
            Else
                mSQLPartidaOrdenEmbarque = "SELECT tblincremisiones.*,tblincremisiones.INRindice AS INPindice FROM tblincremisiones INNER JOIN tblincpedidos ON tblincremisiones.INRindice = tblincpedidos.INPremision WHERE tblincpedidos.INPpedido = " & CStr(mIndicePartida) & " UNION SELECT tblincremisiones.*,tblincremisiones.INRindice AS INPindice FROM tblincremisiones INNER JOIN tblincpedidos ON tblincremisiones.INRindice = tblincpedidos.INPremision WHERE tblincpedidos.INPindice = " & CStr(mIndicePartida) & ";"
            End If
            With Me.QueryNamed(mSQLPartidaOrdenEmbarque, "Apartados", False, False)
                Try
                    ' The delivered quantity is subtracted from the line's requested,
                    ' supplied-by-receipt and invoiced quantities, and each result under 0.1
                    ' becomes zero. INPcantidad 8 with 3 delivered leaves 5, and the row is
                    ' updated; INPcantidad 3 with 3 delivered leaves 0.
                    If .Rows.Count > 0 Then
                        Dim FilaOE As DataRow = .Rows(0)
                        mIndiceOrdenEmbarque = CLng(FilaOE.Item("INPremision"))
                        'RESTA CANTIDAD ENTREGADA DE LA CANTIDAD PRESUPUESTADA
                        mCantidadSolicitada = CDec(FilaOE.Item("INPcantidad")) - mCantidadEntregada
                        mCantidadApartada = CDec(FilaOE.Item("INPsurtidaxrecepcion")) - mCantidadEntregada
                        mCantidadFacturada = CDec(FilaOE.Item("INPcantidadf")) - mCantidadEntregada
                        If mCantidadSolicitada < 0.1D Then mCantidadSolicitada = 0.0
                        If mCantidadApartada < 0.1D Then mCantidadApartada = 0.0
                        If mCantidadFacturada < 0.1D Then mCantidadFacturada = 0.0
                        ' A line with nothing left to ship is cleared from the loaded table
                        ' instead of being updated. Its INPindice is kept for the extension delete
                        ' that runs after the save.
                        If mCantidadSolicitada = 0 Then
                            mIndiceProductoOrdenEmbarque = CLng(FilaOE.Item("INPindice"))
                            .Rows.Clear()
                        Else
                            FilaOE.Item("INPcantidad") = Math.Round(mCantidadSolicitada, 6)
                            FilaOE.Item("INPsurtidaxrecepcion") = Math.Round(mCantidadApartada, 6)
                            FilaOE.Item("INPcantidadf") = Math.Round(mCantidadFacturada, 6)
                        End If
                    End If
                    Me.ResolveSave("Apartados", True)
                Finally
                    .Dispose()
                End Try
            End With
            ' Runs only after the shipping table has been handed to ResolveSave. It removes type 9
            ' extensions with status 1 that point at the emptied line.
            If mIndiceProductoOrdenEmbarque > 0 Then
                Me.ExecuteCommand("DELETE FROM tblcnextensiones WHERE CNEXTipo = 9 AND CNEXDato = " & CStr(mIndiceProductoOrdenEmbarque) & " AND CNEXEstatus = 1", False)
            End If
            'ACTUALIZA LAS SERIES
            If ManejaNumeroSerie = 1 And mIndiceOrdenEmbarque > 0 Then
                ' Gathers every entry already returned against this shipment. Each type 1
                ' tblcmmovimientos row linked through tblcpconceptos to the shipment contributes
                ' the entries loaded for it by CargarSerieLotePedimento.
                Dim lCSLDevueltas As New Collection
                With Me.Consultar("SELECT * FROM tblcmmovimientos INNER JOIN tblcpconceptos ON tblcmmovimientos.CMCindice = tblcpconceptos.CPCTRcompra WHERE CPCIremision = " & CStr(mIndiceOrdenEmbarque) & " AND CMCTipo = 1", True)
                    'Busca si ya existen devoluciones registradas
                    Try
                        For Each FilaDEV As DataRow In .Rows
                            Dim C1 As Collection = Me.CargarSerieLotePedimento(CLng(FilaDEV.Item("CMCindice")))
                            For Each Item As celSerieLotePedimento In C1
                                lCSLDevueltas.Add(Item)
                            Next
                        Next
                    Finally
                        .Dispose()
                    End Try
                End With

                ' Entries are reconsidered only when the returns cover at least as many entries as
                ' were dispatched. Each dispatched entry absent from the passed collection is
                ' taken out of its movement's stock, floored at zero. A match needs serial, lot
                ' and customs number all equal: a dispatched entry with serial A and lot L
                ' survives only if a passed entry has serial A, lot L and the same pedimento.
                Dim lCSLDespachadas As Collection = Me.CargarSerieLotePedimento(mIndiceOrdenEmbarque)
                If lCSLDespachadas.Count <= lCSLDevueltas.Count Then
                    For Each Item As celSerieLotePedimento In Me.CargarSerieLotePedimento(mIndiceOrdenEmbarque)
                        Dim Enviar As Byte = 0
                        For Each Item1 As celSerieLotePedimento In ColeccionSerieLotePedimento
                            If (Item1.NumeroSerie = Item.NumeroSerie And Item1.NumeroLote = Item.NumeroLote And Item1.NumeroPedimento = Item.NumeroPedimento) Then
                                Enviar = 1
                                Exit For
                            End If
                        Next
                        If Enviar = 0 Then
                            If Item.IndiceMovimientoEntrada = 0 Then Item.IndiceMovimientoEntrada = LocalizarIndiceMovimientoEntrada(Item, mIndiceProducto)
                            ' An entry whose movement cannot be found keeps index 0 and is
                            ' skipped, so no movement row is read for it.
                            If Item.IndiceMovimientoEntrada > 0 Then
                                With Me.QueryNamed("SELECT * FROM tblistmovimientos WHERE STMindice = " & CStr(Item.IndiceMovimientoEntrada), "Apartados", True, False)
                                    Try
                                        With .Rows(0)
                                            .Item("STMExistencia") = Math.Round(CDec(.Item("STMExistencia")) - Item.Cantidad, 6)
                                            If CDec(.Item("STMExistencia")) < 0 Then .Item("STMExistencia") = 0D
                                        End With
                                        Me.ResolveSave("Apartados", True)
                                    Finally
                                        .Dispose()
                                    End Try
                                End With
                            End If
                        End If
                    Next
                End If
            End If

        ElseIf mTipoObjeto = dcTipoObjeto.OrdenCompra Then
            ' Purchase-order branch: the previous partida is a tblcpordencompra line. The supplied
            ' quantity accumulates and is capped at CPOCcantidad minus CPOCxrecibir: a surtida of
            ' 4 plus 3, on a quantity of 10 with 5 pending, caps at 5.
            With Me.QueryNamed("SELECT * FROM tblcpordencompra WHERE CPOCindice = " & CStr(mIndicePartidaAnterior), "Apartados", False, False)
                Try
                    If .Rows.Count > 0 Then
                        Dim FilaOC As DataRow = .Rows(0)
                        With FilaOC
                            mCantidadSolicitada += CDec(.Item("CPOCsurtida"))
                            If mCantidadSolicitada > CDec(.Item("CPOCcantidad")) - CDec(.Item("CPOCxrecibir")) Then mCantidadSolicitada = CDec(.Item("CPOCcantidad")) - CDec(.Item("CPOCxrecibir"))
                            .Item("CPOCsurtida") = Math.Round(mCantidadSolicitada, 6)
                            ' The partida index is appended as a new line to CPOCserie. ReDim
                            ' Preserve grows the split array by one slot, and the tag fills it;
                            ' index 12 is written as (12-0-). An empty CPOCserie splits to one
                            ' empty element, so the result then starts with a line break. The tag
                            ' is appended on every call, whether or not it is already present.
                            Dim s() As String = Split(CStr(.Item("CPOCserie")), vbCrLf)
                            ReDim Preserve s(s.Length)
                            s(s.Length - 1) = "(" & CStr(mIndicePartida) & "-0-)"
                            .Item("CPOCserie") = Join(s, vbCrLf)

                            'GUARDANDO EL ULTIMO COSTO REAL DE UNA ORDEN DE COMPRA EN UNA PARTIDA DE COMPRA
                            Me.ExecuteCommand("call spcv33gcprecio(" & CStr(Math.Round(UltimoCosto, 6)) & "," & CStr(CLng(.Item("CPOCproducto"))) & ")", False)

                            ' Three extension tables are checked in turn, each by type 1 and the
                            ' order's CPOCcliente, and only the first matching row counts. The
                            ' linked record is repointed to IndiceOrdenCompra when its date is
                            ' null or earlier than FechaEntrega. With the default FechaEntrega,
                            ' the earliest Date, no stored date is earlier, so only a null date
                            ' triggers the update.
                            With Me.FillDataTable("SELECT * FROM tblcpextensiones2 WHERE CPEX2Tipo = " & CStr(1) & " AND CPEX2Dato = " & CStr(CLng(.Item("CPOCcliente"))), True)
                                Try
                                    If .Rows.Count > 0 Then
                                        With .Rows(0)
                                            If .IsNull("CPEX2Fecha") OrElse CDate(.Item("CPEX2Fecha")) < FechaEntrega Then
                                                Me.ExecuteCommand("UPDATE tblcmmovimientos SET CMCordencompra = " & CStr(IndiceOrdenCompra) & " WHERE CMCindice = " & CStr(CLng(.Item("CPEX2indice"))) & ";", False)
                                            End If
                                        End With
                                    End If
                                Finally
                                    .Dispose()
                                End Try
                            End With

                            ' Same rule for tblcpextensiones1, but the update goes to the
                            ' tblcnextensiones row whose CNEXIDato equals the stored CPEX1Indice.
                            With Me.FillDataTable("SELECT * FROM tblcpextensiones1 WHERE CPEX1Tipo = " & CStr(1) & " AND CPEX1Dato = " & CStr(CLng(.Item("CPOCcliente"))), True)
                                Try
                                    If .Rows.Count > 0 Then
                                        With .Rows(0)
                                            If .IsNull("CPEX1Fecha") OrElse CDate(.Item("CPEX1Fecha")) < FechaEntrega Then
                                                Me.ExecuteCommand("UPDATE tblcnextensiones SET CNEXDato = " & CStr(IndiceOrdenCompra) & " WHERE CNEXIDato = " & CStr(CLng(.Item("CPEX1Indice"))) & ";", False)
                                            End If
                                        End With
                                    End If
                                Finally
                                    .Dispose()
                                End Try
                            End With

                            ' Same rule again; this time the extension row itself is updated,
                            ' matched by its CP11Id.
                            With Me.FillDataTable("SELECT * FROM tblcpextensiones11 WHERE CP11Tipo = " & CStr(1) & " AND CP11Dato = " & CStr(CLng(.Item("CPOCcliente"))), True)
                                Try
                                    If .Rows.Count > 0 Then
                                        With .Rows(0)
                                            If .IsNull("CP11Fecha") OrElse CDate(.Item("CP11Fecha")) < FechaEntrega Then
                                                Me.ExecuteCommand("UPDATE tblcpextensiones11 SET CP11Dato = " & CStr(IndiceOrdenCompra) & " WHERE CP11Id = " & CStr(CLng(.Item("CP11Id"))) & ";", False)
                                            End If
                                        End With
                                    End If
                                Finally
                                    .Dispose()
                                End Try
                            End With

                        End With
                    End If
                    ' Saves the order line after all extension updates. If no line matched, the
                    ' table was not edited before this save.
                    Me.ResolveSave("Apartados", True)
                Finally
                    .Dispose()
                End Try
            End With
        ElseIf mTipoObjeto = dcTipoObjeto.Compra Then
            ' Purchase branch: walks each tblcmmovimientos row with CMMctr 1 whose CMMreferencia1
            ' is the previous partida. The reserved quantity is spread only over rows that still
            ' have more than 0.1 in CMMcantidadf.
            With Me.QueryNamed("SELECT * FROM tblcmmovimientos WHERE CMMreferencia1 = " & CStr(mIndicePartidaAnterior) & " AND CMMctr = 1", "Apartados", False, False)
                Try
                    If .Rows.Count > 0 Then
                        For Each FilaCMM As DataRow In .Rows
                            If CDec(FilaCMM.Item("CMMcantidadf")) > 0.1D Then
                                ' Cantidad and Calculada capture the row's quantity and reserved
                                ' amount before this call changes them. Their difference is the
                                ' series quantity the row can still take.
                                Dim Cantidad As Decimal = CDec(FilaCMM.Item("CMMCantidad"))
                                Dim Calculada As Decimal = CDec(FilaCMM.Item("CMMapartada"))
                                ' CMMcantidadf loses the incoming reserved quantity, floored at
                                ' zero, while CMMapartada gains it, capped at CMMCantidad.
                                ' mComApartada ends as the incoming amount minus the row's new
                                ' reserved total and is carried to the next row. Incoming 3 on a
                                ' row with CMMcantidadf 5, CMMapartada 0 and CMMCantidad 10 stores
                                ' 2 and 3 and carries 0. With CMMapartada 2, the row stores 5 and
                                ' carries -2, which ends the loop.
                                Dim mCantidadCOM As Decimal = CDec(FilaCMM.Item("CMMcantidadf")) - mCantidadApartada
                                Dim mComApartada As Decimal = mCantidadApartada
                                If mCantidadCOM < 0 Then mCantidadCOM = 0
                                FilaCMM.Item("CMMcantidadf") = Math.Round(mCantidadCOM, 6) 'campo temporal de trabajo que contiene la cantidad que debe aplicar la nota de credito
                                mCantidadApartada += CDec(FilaCMM.Item("CMMapartada"))
                                If mCantidadApartada > CDec(FilaCMM.Item("CMMCantidad")) Then mCantidadApartada = CDec(FilaCMM.Item("CMMCantidad"))
                                FilaCMM.Item("CMMapartada") = Math.Round(mCantidadApartada, 6)
                                mComApartada -= CDec(FilaCMM.Item("CMMapartada"))
                                'Aplica las series de la devolucion al pedido en curso
                                If ColeccionSerieLotePedimento.Count > 0 Then
                                    ' Series are applied up to the row's free quantity. Each item
                                    ' not yet marked Procesado is marked, so later rows and later
                                    ' calls with the same collection skip it, and the item gets a
                                    ' new tblseriesxdocumento row. With 5 free and items of 3 and
                                    ' 4, the first row takes 3, the second takes the remaining 2,
                                    ' and the loop stops.
                                    Dim mCantidadAplica As Decimal = Cantidad - Calculada
                                    ' The table is loaded by SWXDindice -1 and only receives new
                                    ' rows in this branch. Each row is saved under "Series" as
                                    ' soon as it is filled, and the table is saved once more after
                                    ' the loop.
                                    Dim mTblSeries As DataTable = Me.QueryNamed("SELECT * FROM tblseriesxdocumento WHERE SWXDindice = -1", "Series", False, False)
                                    Try
                                        For Each Item As celSerieLotePedimento In ColeccionSerieLotePedimento
                                            If Item.Procesado = 0 Then
                                                Item.Procesado = 1
                                                Dim mSalir As Boolean = False
                                                CurrentRow = mTblSeries.NewRow
                                                mTblSeries.Rows.Add(CurrentRow)
                                                ' SetColumnDefaults runs before any column is
                                                ' assigned, so the values set below replace its
                                                ' defaults.
                                                Me.SetColumnDefaults(mTblSeries, CurrentRow)
                                                'Asigna los datos del registro de nota de credito SOL 174385
                                                CurrentRow.Item("SWXDDocto") = CLng(FilaCMM.Item("CMMreferencia1"))
                                                CurrentRow.Item("SWXDPtr") = CLng(FilaCMM.Item("CMMindice"))
                                                CurrentRow.Item("SWXDnumeroserie") = Item.NumeroSerie
                                                CurrentRow.Item("SWXDnumerolote") = Item.NumeroLote
                                                CurrentRow.Item("SWXDfechacaducidad") = Item.FechaCaducidad
                                                CurrentRow.Item("SWXDFechaCaduca") = Item.FechaCaducidad.Date
                                                CurrentRow.Item("SWXDfechafabricacion") = Item.FechaFabricacion
                                                CurrentRow.Item("SWXDFechaFabri") = Item.FechaFabricacion.Date
                                                CurrentRow.Item("SWXDpedimento") = Item.NumeroPedimento
                                                CurrentRow.Item("SWXDAduanal") = Item.Aduana
                                                CurrentRow.Item("SWXDAduanalpedimento") = Item.FechaPedimento
                                                CurrentRow.Item("SWXDfechapedimento") = Item.FechaPedimento.Date
                                                CurrentRow.Item("SWXDtipocambio") = Item.TipoCambio
                                                CurrentRow.Item("SWXDNumAduana") = Item.NumeroAduana
                                                ' When the free quantity is already zero or
                                                ' negative, the row is written with that amount and
                                                ' the loop stops at this item.
                                                If (mCantidadAplica - Item.Cantidad <= 0) Then
                                                    CurrentRow.Item("SWXDCantidad") = Math.Round(mCantidadAplica, 6)
                                                    mSalir = True
                                                Else
                                                    CurrentRow.Item("SWXDCantidad") = Math.Round(Item.Cantidad, 6)
                                                End If
                                                CurrentRow.Item("SWXDIndiceMovimientoEntrada") = Item.IndiceMovimientoEntrada
                                                CurrentRow.Item("SWXDIndice") = Item.NumeroIdentificador.Identificador
                                                CurrentRow.Item("SWXDIndiceUbicacion") = Item.NumeroIdentificador.IndiceUbicacion
                                                Me.ResolveSave("Series", False)
                                                ' The quantity actually written to the series row,
                                                ' not Item.Cantidad, goes back into the movement's
                                                ' existence, capped at STMCantidadRecepcion.
                                                With Me.QueryNamed("SELECT * FROM tblistmovimientos WHERE STMindice = " & CStr(Item.IndiceMovimientoEntrada), "Movimientos", True, False)
                                                    Try
                                                        With .Rows(0)
                                                            .Item("STMExistencia") = Math.Round(CDec(.Item("STMExistencia")) + CDec(CurrentRow.Item("SWXDCantidad")), 6)
                                                            If CDec(.Item("STMExistencia")) > CDec(.Item("STMCantidadRecepcion")) Then .Item("STMExistencia") = Math.Round(CDec(.Item("STMCantidadRecepcion")), 6)
                                                        End With
                                                        Me.ResolveSave("Movimientos", True)
                                                    Finally
                                                        .Dispose()
                                                    End Try
                                                End With
                                                mCantidadAplica -= CDec(CurrentRow.Item("SWXDCantidad"))
                                                If mSalir Then Exit For
                                            End If
                                        Next
                                        Me.ResolveSave("Series", True)
                                    Finally
                                        mTblSeries.Dispose()
                                    End Try
                                End If
                                ' Adds the row's CMMreferencia1 to the caller's array unless it is
                                ' already present, growing the array by one slot; an array holding
                                ' 7 that meets reference 9 becomes 7, 9.
                                Dim i As Byte = 1
                                For Each mPedido As Long In mIndicePedidosAplicados
                                    If mPedido = CLng(FilaCMM.Item("CMMreferencia1")) Then
                                        i = 0 : Exit For
                                    End If
                                Next
                                If i = 1 Then
                                    ReDim Preserve mIndicePedidosAplicados(mIndicePedidosAplicados.Length)
                                    mIndicePedidosAplicados(mIndicePedidosAplicados.Length - 1) = CLng(FilaCMM.Item("CMMreferencia1"))
                                End If

                                ' Tags the concept row with the partida index in the same
                                ' (index-0-) form, but only when the tag is not already there. The
                                ' last cost is filled from UltimoCosto only in that case, and only
                                ' if it is still zero.
                                With Me.QueryNamed("SELECT * FROM tblcpconceptos WHERE CPCTRindice = " & CStr(CLng(FilaCMM.Item("CMMindice"))), "Conceptos", True, False)
                                    Try
                                        With .Rows(0)
                                            Dim mExtension As String = CStr(.Item("CPCTRextension"))
                                            If Not mExtension.Contains("(" & CStr(mIndicePartida) & "-0-)") Then
                                                Dim s() As String = Split(mExtension, vbCrLf)
                                                ReDim Preserve s(s.Length)
                                                s(s.Length - 1) = "(" & CStr(mIndicePartida) & "-0-)"
                                                .Item("CPCTRextension") = Join(s, vbCrLf)
                                                If CDec(.Item("CPCTRultimocosto1")) = 0 Then
                                                    .Item("CPCTRultimocosto1") = UltimoCosto
                                                End If
                                            End If
                                            Me.ResolveSave("Conceptos", True)
                                        End With
                                    Finally
                                        .Dispose()
                                    End Try
                                End With
                                ' Continues with the carried quantity. A negative carry stops the
                                ' walk and leaves later rows unchanged.
                                mCantidadApartada = mComApartada
                                If mCantidadApartada < 0 Then Exit For
                            End If
                        Next
                    End If
                    ' Saves every movement row edited in the loop at once, after the per-row
                    ' series, movement and concept saves.
                    Me.ResolveSave("Apartados", True)
                Finally
                    .Dispose()
                End Try
            End With
        ElseIf mTipoObjeto = dcTipoObjeto.Entrada Then
            ' Receipt branch: the previous partida is again a tblcpordencompra line, and here
            ' CPOCapartada accumulates, capped at CPOCcantidad. mCantidadOriginal keeps the
            ' reserved amount from before this call, so the series step applies at most the
            ' quantity that was still open.
            With Me.QueryNamed("SELECT * FROM tblcpordencompra WHERE CPOCindice = " & CStr(mIndicePartidaAnterior), "Apartados", False, False)
                Try
                    Dim mCantidadOriginal, cantidadOT As Decimal
                    If .Rows.Count > 0 Then
                        Dim FilaOC As DataRow = .Rows(0)
                        With FilaOC
                            cantidadOT = CDec(.Item("CPOCcantidad"))
                            mCantidadOriginal = CDec(.Item("CPOCapartada"))
                            mCantidadApartada += CDec(.Item("CPOCapartada"))
                            If mCantidadApartada > CDec(.Item("CPOCcantidad")) Then mCantidadApartada = CDec(.Item("CPOCcantidad"))
                            .Item("CPOCapartada") = Math.Round(mCantidadApartada, 6)
                            'Aplica el detalle de las series
                            If ColeccionSerieLotePedimento IsNot Nothing AndAlso ColeccionSerieLotePedimento.Count > 0 Then
                                ' The open quantity is the order quantity minus the amount
                                ' reserved before this call; 10 ordered with 4 reserved leaves 6
                                ' for series. Items are consumed as in the purchase branch, with
                                ' Procesado marking each one as handled.
                                Dim mCantidadAplica As Decimal = cantidadOT - mCantidadOriginal
                                For Each Item As celSerieLotePedimento In ColeccionSerieLotePedimento
                                    If Item.Procesado = 0 Then
                                        Item.Procesado = 1
                                        ' A type 11 series row for this item's Indice is reused if
                                        ' it exists. Only a new row receives defaults and the
                                        ' series details, while the quantity and identifiers are
                                        ' rewritten either way.
                                        Dim mTblSeries As DataTable = Me.QueryNamed("SELECT * FROM tblseriesxdocumento WHERE SWXDtipo = 11 AND SWXDcodigo = " & CStr(Item.Indice), "Series", False, False)
                                        Try
                                            Dim mSalir As Boolean = False
                                            Dim CurrentRowCM As DataRow = Nothing
                                            If mTblSeries.Rows.Count = 0 Then
                                                CurrentRowCM = mTblSeries.NewRow
                                                mTblSeries.Rows.Add(CurrentRowCM)
                                                Me.SetColumnDefaults(mTblSeries, CurrentRowCM)
                                                'Asigna los datos de la serie de la OT que le corresponde a la nota de credito SOL 174385
                                                CurrentRowCM.Item("SWXDDocto") = CLng(.Item("CPOCreferencia1"))
                                                CurrentRowCM.Item("SWXDPtr") = CLng(.Item("CPOCproducto"))
                                                CurrentRowCM.Item("SWXDnumeroserie") = Item.NumeroSerie
                                                CurrentRowCM.Item("SWXDnumerolote") = Item.NumeroLote
                                                CurrentRowCM.Item("SWXDfechacaducidad") = Item.FechaCaducidad
                                                CurrentRowCM.Item("SWXDFechaCaduca") = Item.FechaCaducidad.Date
                                                CurrentRowCM.Item("SWXDfechafabricacion") = Item.FechaFabricacion
                                                CurrentRowCM.Item("SWXDFechaFabri") = Item.FechaFabricacion.Date
                                                CurrentRowCM.Item("SWXDpedimento") = Item.NumeroPedimento
                                                CurrentRowCM.Item("SWXDAduanal") = Item.Aduana
                                                CurrentRowCM.Item("SWXDAduanalpedimento") = Item.FechaPedimento
                                                CurrentRowCM.Item("SWXDfechapedimento") = Item.FechaPedimento.Date
                                                CurrentRowCM.Item("SWXDtipocambio") = Item.TipoCambio
                                                CurrentRowCM.Item("SWXDNumAduana") = Item.NumeroAduana
                                                CurrentRowCM.Item("SWXDIndiceMovimientoEntrada") = Item.IndiceMovimientoEntrada
                                            Else
                                                CurrentRowCM = mTblSeries.Rows(0)
                                            End If
                                            If mCantidadAplica - Item.Cantidad <= 0 Then
                                                CurrentRowCM.Item("SWXDCantidad") = Math.Round(mCantidadAplica, 6) : mSalir = True
                                            Else
                                                CurrentRowCM.Item("SWXDCantidad") = Math.Round(Item.Cantidad, 6)
                                            End If
                                            CurrentRowCM.Item("SWXDIndice") = Item.NumeroIdentificador.Identificador
                                            CurrentRowCM.Item("SWXDIndiceUbicacion") = Item.NumeroIdentificador.IndiceUbicacion
                                            Me.ResolveSave("Series", True)

                                            ' The movement's existence grows by the series row's
                                            ' quantity, capped at STMCantidadRecepcion: 8 plus 4
                                            ' with a reception of 10 stores 10.
                                            With Me.QueryNamed("SELECT * FROM tblistmovimientos WHERE STMindice = " & CStr(Item.IndiceMovimientoEntrada), "Movimientos", True, False)
                                                Try
                                                    With .Rows(0)
                                                        .Item("STMExistencia") = Math.Round(CDec(.Item("STMExistencia")) + CDec(CurrentRowCM.Item("SWXDCantidad")), 6)
                                                        If CDec(.Item("STMExistencia")) > CDec(.Item("STMCantidadRecepcion")) Then .Item("STMExistencia") = Math.Round(CDec(.Item("STMCantidadRecepcion")), 6)
                                                    End With
                                                    Me.ResolveSave("Movimientos", True)
                                                Finally
                                                    .Dispose()
                                                End Try
                                            End With

                                            mCantidadAplica -= CDec(CurrentRowCM.Item("SWXDCantidad"))
                                            If mSalir Then Exit For
                                        Finally
                                            mTblSeries.Dispose()
                                        End Try
                                    End If
                                Next
                            End If
                        End With
                        ' Records CPOCreferencia1 in the caller's array when the array exists and
                        ' lacks it; a Nothing array is left as it is.
                        If mIndicePedidosAplicados Is Nothing = False Then
                            Dim Enviar As Byte = 1
                            For Each mPedido As Long In mIndicePedidosAplicados
                                If mPedido = CLng(FilaOC.Item("CPOCreferencia1")) Then
                                    Enviar = 0 : Exit For
                                End If
                            Next
                            If Enviar = 1 Then
                                ReDim Preserve mIndicePedidosAplicados(mIndicePedidosAplicados.Length)
                                mIndicePedidosAplicados(mIndicePedidosAplicados.Length - 1) = CLng(FilaOC.Item("CPOCreferencia1"))
                            End If
                        End If
                        'GUARDANDO EL ULTIMO COSTO REAL DE UNA ORDEN DE COMPRA EN UNA PARTIDA DE COMPRA
                        Me.ExecuteCommand("call spcv33gcprecio(" & CStr(Math.Round(UltimoCosto, 6)) & "," & CStr(CLng(FilaOC.Item("CPOCproducto"))) & ")", False)
                        ' Reached only when the order line was found; a missing line leaves this
                        ' branch with no change at all.
                        Me.ResolveSave("Apartados", True)
                    End If
                Finally
                    .Dispose()
                End Try
            End With
        End If
    End Function
#End Region


End Class
