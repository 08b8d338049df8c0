' Lays out and paints one printed page of a commercial document on a Graphics surface, and is
' meant to be called once per page until it reports completion. Each call first derives a column
' grid from the layout's width and font size, then works through three stages in a fixed order: a
' column header with item rows read from the database, a closing block that is either a payment
' grid or a totals footer, and a folio section. Progress between calls is kept in instance fields,
' so a header or totals footer whose flag has been cleared is not drawn again, and a stage cut off
' by the page bottom resumes where it stopped. Text cells are painted through DrawTextCell, whose
' False result the code treats as the page being full. Horizontal rules are painted through
' DrawRuledLine.
Imports DrataLor.Estructuras
Imports DrataLor

Partial Public NotInheritable Class InvoiceRenderer
    Implements IDisposable

    ''' <summary>
    ''' Draws one page of the document and returns 1 when everything left has been drawn, or 2 when
    ''' the page filled up and the caller must call again for the next page. The call resumes from
    ''' instance state, not from its arguments. _headerPending, _footerPending and _bodyPending mark
    ''' which sections are still owed. _blockOffset marks where the items or paid documents restart.
    ''' _noteTextOffset and _lotTextOffset hold character offsets into a row's note text and lot text.
    ''' </summary>
    Private Function DrawDocumentPage(ByVal layout As celFormatoImpresion, ByVal canvas As Graphics, ByVal subType As dcSubTipoObjeto, ByVal objectType As dcTipoObjeto, ByVal typeCode As Long, ByVal documentId As Long, ByVal titleText As String, ByVal checkConcept As String, ByVal emptyDescription As String, ByVal subtotalText As String, ByVal includeAll As Boolean, ByVal sourceType As dcTipoObjeto, ByVal company As celEmpresa, ByVal defaultInfo As String, ByVal pricesIncludeTax As Boolean, ByVal exchangeRate As Decimal, ByVal discountText As String, ByVal totalText As String, ByVal referenceId As Long, ByVal currency As ocxMostrarMoneda, ByVal folioMode As Byte, ByVal folioType As dcTipoFolio, ByVal imageData1() As Byte, ByVal imageData2() As Byte, ByVal imageData3() As Byte, ByVal imageData4() As Byte, ByVal checkPrefix As String, ByVal documentDate As Date, ByVal detailByOwner As Boolean, ByVal localTaxes As clsComplementoImpLocal, ByVal fiscalComplement As clsComplementoFiscal, ByVal taxBase As String, ByVal retention As clsComplementoRetencionIVA6) As Byte
        Dim posY As Integer
        Dim row As DataRow
        Dim overflow As Boolean
        Dim cellHeight As Integer
        Dim extraText As String
        Dim quarterWidth As Integer
        Dim nextY As Integer
        Dim priceWidth As Integer
        Dim priceX As Integer
        Dim amountWidth As Integer
        Dim amountX As Integer
        Dim lineHeight As Integer
        Dim smallFont As Single
        Dim paymentFont As Single
        Dim paidDocument As clsComplementoFiscal.CFDIPagado
        Dim taxLine As String
        Dim paymentColumn2X As Integer
        Dim ownerRow As DataRow
        Dim codeWidth As Integer
        Dim descriptionWidth As Integer
        Dim unitWidth As Integer
        ' Every jump to the Res label sets result to 2 first, so result only ever carries the
        ' "more pages needed" value; the finished case returns 1 directly from the end of the
        ' function.
        Dim result As Byte
        Dim codeX As Integer
        Dim taxSummary As String
        Dim lotLine As String
        Dim paymentRow As DataRow
        Dim scale As Single
        Dim descriptionX As Integer
        Dim totalLines As Integer
        Dim warehouseColumns As Byte
        Dim serialNumbers As String
        Dim quantityWidth As Integer
        Dim firstColumnWidth As Integer
        Dim blackPen As Pen
        Dim items As DataTable
        Dim textStart As Integer
        Dim secondColumnWidth As Integer
        Dim quantityX As Integer
        Dim unitX As Integer
        Dim description As String
        Dim lot As celSerieLotePedimento
        Dim lotItem As celSerieLotePedimento
        Dim firstColumnX As Integer
        Dim showRow As Byte
        Dim discountY As Integer
        Dim netAmount As String
        Dim lotStart As Integer
        Dim paymentColumn3X As Integer
        Dim paymentColumn4X As Integer
        Dim tax As clsImpuestosDocumento.celImpuestoDocumento
        Dim extraWidth As Integer
        ' showCode is never reassigned below, so the code column is always reserved and every
        ' showCode branch is always taken.
        Dim showCode As Boolean = True

        ' warehouseColumns selects the warehouse layout: 0 adds no column, 1 adds one warehouse
        ' column, and 2 (credit fiscal invoices only) adds a second, target-warehouse column. Both
        ' column widths and their header and row cells key off this value.
        warehouseColumns = 0
        Select Case objectType
            Case dcTipoObjeto.FacturaFiscalV401, dcTipoObjeto.FacturaFiscalV402, dcTipoObjeto.CompraVenta210, dcTipoObjeto.CompraVenta303, dcTipoObjeto.CompraVenta301
                warehouseColumns = 1
            Case dcTipoObjeto.FacturaCreditoFiscalV403
                warehouseColumns = 2
        End Select

        ' All column widths are written for a base font size of 8 and scaled from it. With font
        ' size 10, scale is 1.25: the code column becomes 125, quantity 75, and unit 66 × 1.25 =
        ' 82.5, which the implicit Single-to-Integer conversion rounds to even, giving 82.
        scale = layout.TamañoLetra / 8.0

        ' IIf returns Object, so the chosen width is converted to Integer on assignment; both
        ' branches are evaluated, which is harmless here because they are plain arithmetic.
        codeWidth = IIf(showCode, 100 * scale, 0)
        quantityWidth = 60 * scale
        unitWidth = 66 * scale
        Dim secondColumnX As Integer
        Dim documentTaxes As clsImpuestosDocumento
        Dim docTax As clsImpuestosDocumento.celImpuestoDocumento
        Dim rowIndex As Integer
        Dim lotIndex As Integer
        Dim lots As Collection
        Dim unitText As String
        Dim itemTax As clsImpuestosDocumento.celImpuestoDocumento
        Dim paymentIndex As Integer
        Dim warehouseWidth As Integer = IIf(warehouseColumns > 0, 60 * scale, 0)
        Dim warehouseX As Integer
        Dim nextRow As DataRow
        Dim ownerTable As DataTable
        Dim paidAmount As Decimal
        Dim exchangeText As String
        Dim currencyTable As DataTable
        Dim transferredTax As clsComplementoImpLocal.clsImpuestoLocal
        Dim withheldTax As clsComplementoImpLocal.clsImpuestoLocal
        Dim targetWarehouseWidth As Integer = IIf(warehouseColumns = 2, 60 * scale, 0)

        ' The extra column is reserved only for the two subtypes that later fill it with owner or
        ' default information. Object type 204 cancels it on the next line, which matches the
        ' header and row code, where that column is never drawn for type 204.
        extraWidth = IIf(subType = dcSubTipoObjeto.NotaCreditoDevProveedor Or subType = dcSubTipoObjeto.DemosIncobrable, 100 * scale, 0)
        If objectType = dcTipoObjeto.CPCXCEntradasSalidas204 Then extraWidth = 0
        priceWidth = 100 * scale
        amountWidth = 100 * scale
        firstColumnWidth = 60 * scale
        secondColumnWidth = 60 * scale
        ' For returns to a supplier the price and amount columns collapse to zero width, so their
        ' space is given to the description through the remainder computed next.
        If subType = dcSubTipoObjeto.NotaCreditoDevProveedor Then
            priceWidth = 0
            amountWidth = 0
        End If
        ' The description column gets whatever width is left after every fixed column. Example at
        ' scale 1 with no warehouse or extra columns and a layout width of 1000: 1000 − 100 − 60 −
        ' 66 − 100 − 100 = 574.
        descriptionWidth = layout.Ancho - codeWidth - quantityWidth - unitWidth - priceWidth - amountWidth - warehouseWidth - targetWarehouseWidth - extraWidth
        ' Columns are chained left to right as code, quantity, unit, warehouse, target warehouse,
        ' description, extra, price and amount. Each X is the previous X plus the previous width,
        ' so a zero-width column simply collapses without moving the grid's outer edges.
        codeX = layout.X
        quantityX = layout.X + codeWidth
        unitX = quantityX + quantityWidth
        warehouseX = unitX + unitWidth
        Dim grayPen As Pen
        Dim targetWarehouseX As Integer = warehouseX + warehouseWidth
        descriptionX = targetWarehouseX + targetWarehouseWidth
        Dim extraX As Integer = descriptionX + descriptionWidth
        priceX = extraX + extraWidth
        amountX = priceX + priceWidth
        ' cellHeight is a scratch height that is reassigned before most drawing steps. Later
        ' sections that do not reset it use whatever value was assigned last.
        cellHeight = 100
        blackPen = New Pen(Color.Black, 1)
        grayPen = New Pen(Color.Gainsboro, 1)
        lineHeight = 100
        ' The two narrow owner-detail columns sit at the right end of the description column
        ' rather than in their own slot. ownerColumnsWidth, set just below, shrinks the
        ' description cell by the same amount so the two do not overlap.
        firstColumnX = descriptionX + descriptionWidth - firstColumnWidth - secondColumnWidth
        secondColumnX = firstColumnX + firstColumnWidth
        Dim hasTax As Boolean
        Dim serials As Collection
        Dim grossAmount As String
        Dim hasItemTax As Boolean
        Dim matches As Byte
        Dim wideNote As Byte
        Dim extraInfo As String
        Dim paymentTable As DataTable
        Dim paymentCurrency As String
        Dim documentCurrency As String
        Dim currencyText As String
        Dim paymentRate As Decimal
        Dim baseCurrency As String
        Dim paidCurrencyText As String
        Dim retentionTotal As Decimal
        Dim ownerColumnsWidth As Integer = 0

        ' The owner-detail layout applies only when detailByOwner is set and the object type is
        ' 201. Every later test of the form "Not detailByOwner Or objectType <> 201" is the
        ' negation of this condition.
        If detailByOwner And objectType = dcTipoObjeto.CXCDatosImpresion201 Then ownerColumnsWidth = firstColumnWidth + secondColumnWidth

        ' posY is the top of the next thing to draw. It starts at the layout's top edge and only
        ' moves down.
        posY = layout.Y
        codeWidth = codeWidth + 5
        overflow = False

        ' The tax list and both pens are created before the Try, so the Finally can dispose them.
        ' Every exit passes through that Finally, including each GoTo Res, because VB runs the
        ' Finally block when a jump leaves the Try.
        documentTaxes = New clsImpuestosDocumento(_connection, documentId)
        Try
            Dim rate As Decimal
            Dim observations As String
            Dim footerLines As Integer
            Dim folioHeight As Integer
            Dim retentionItem As clsComplementoRetencionIVA6.clsPartidaRetencion
            Dim retentionEntry As clsComplementoRetencionIVA6.clsPartidaRetencion

            ' The header and item rows are drawn only while _headerPending is set. That flag is
            ' cleared only after the whole item list has been drawn, so each page that still has
            ' rows to draw repeats the column header before resuming them.
            If _headerPending Then
                ' Each rule is followed by a 2-unit gap. The same rule-then-2 pattern separates
                ' every section on the page.
                DrawRuledLine(canvas, blackPen, layout.X, posY, layout.X + layout.Ancho, posY)
                posY = posY + 2

                If showCode Then
                    If Not detailByOwner Or objectType <> dcTipoObjeto.CXCDatosImpresion201 Then
                        ' The combination of Remision210 folio type and check object type 218
                        ' forms a separate mode throughout: it uses alternate header labels, a
                        ' fixed placeholder row when there are no items, and the payment grid
                        ' instead of the totals footer.
                        If folioType = dcTipoFolio.Remision210 And objectType = dcTipoObjeto.CPContabilidadChequesUI218 Then
                            DrawTextCell(layout, StringDecoder.GetString(-943681193), 0, True, codeX + 1, posY, codeWidth - 1, lineHeight, canvas, False, False, False, 0, False)
                        Else
                            DrawTextCell(layout, StringDecoder.GetString(-943692747), 0, True, codeX + 1, posY, codeWidth - 1, lineHeight, canvas, False, False, False, 0, False)
                        End If
                    Else
                        DrawTextCell(layout, StringDecoder.GetString(-943692250), 0, True, codeX + 1, posY, codeWidth - 1, lineHeight, canvas, False, False, False, 0, False)
                    End If
                End If

                If Not detailByOwner Or objectType <> dcTipoObjeto.CXCDatosImpresion201 Then
                    DrawTextCell(layout, StringDecoder.GetString(-943681157), 1, True, quantityX + 1, posY, quantityWidth - 1, lineHeight, canvas, False, False, False, 0, False)
                    If folioType = dcTipoFolio.Remision210 And objectType = dcTipoObjeto.CPContabilidadChequesUI218 Then
                        DrawTextCell(layout, StringDecoder.GetString(-943681161), 2, True, unitX + 1, posY, unitWidth - 1, 100, canvas, False, False, False, 0, False)
                    Else
                        DrawTextCell(layout, StringDecoder.GetString(-943707689), 2, True, unitX + 1, posY, unitWidth - 1, 100, canvas, False, False, False, 0, False)
                    End If
                Else
                    ' In owner-detail mode the quantity and unit columns are merged into one
                    ' header cell, and the two narrow columns at the right of the description get
                    ' their own labels.
                    DrawTextCell(layout, StringDecoder.GetString(-943706147), 0, True, quantityX + 1, posY, quantityWidth + unitWidth - 1, lineHeight, canvas, False, False, False, 0, False)
                    DrawTextCell(layout, StringDecoder.GetString(-943681127), 0, True, firstColumnX + 1, posY, firstColumnWidth - 1, lineHeight, canvas, False, False, False, 0, False)
                    DrawTextCell(layout, StringDecoder.GetString(-943681131), 0, True, secondColumnX + 1, posY, secondColumnWidth - 1, lineHeight, canvas, False, False, False, 0, False)
                End If

                ' The warehouse header label depends on the object type. The second group of types
                ' uses the same label that the target-warehouse column uses below.
                If warehouseColumns > 0 Then
                    Select Case objectType
                        Case dcTipoObjeto.FacturaFiscalV402, dcTipoObjeto.FacturaCreditoFiscalV403, dcTipoObjeto.CompraVenta210
                            DrawTextCell(layout, StringDecoder.GetString(-943681114), 2, True, warehouseX + 1, posY, warehouseWidth - 1, 100, canvas, False, False, False, 0, False)
                        Case dcTipoObjeto.FacturaFiscalV401, dcTipoObjeto.CompraVenta303, dcTipoObjeto.CompraVenta301
                            DrawTextCell(layout, StringDecoder.GetString(-943681097), 2, True, warehouseX + 1, posY, warehouseWidth - 1, 100, canvas, False, False, False, 0, False)
                    End Select
                End If

                If warehouseColumns = 2 Then
                    DrawTextCell(layout, StringDecoder.GetString(-943681097), 2, True, targetWarehouseX + 1, posY, targetWarehouseWidth - 1, 100, canvas, False, False, False, 0, False)
                End If

                DrawTextCell(layout, StringDecoder.GetString(-943681084), 0, True, descriptionX + 1, posY, descriptionWidth - 2, cellHeight, canvas, False, False, False, 0, False)

                ' The next row starts 2 units below the header cells, whose height is 100. nextY
                ' tracks the lowest point reached so far in the current band.
                nextY = posY + cellHeight + 2

                ' Fiscal invoice types always label price and amount. Other types label them by
                ' subtype, and may first label the extra column, which is never drawn for type
                ' 204.
                Select Case objectType
                    Case dcTipoObjeto.FacturaFiscalV401, dcTipoObjeto.FacturaFiscalV402, dcTipoObjeto.FacturaCreditoFiscalV403
                        DrawTextCell(layout, StringDecoder.GetString(-943681066), 1, True, priceX + 1, posY, priceWidth - 1, 100, canvas, False, False, False, 0, False)
                        DrawTextCell(layout, StringDecoder.GetString(-943702302), 1, True, amountX + 1, posY, amountWidth - 1, 100, canvas, False, False, False, 0, False)
                    Case Else
                        If objectType <> dcTipoObjeto.CPCXCEntradasSalidas204 Then
                            Select Case subType
                                Case dcSubTipoObjeto.NotaCreditoDevProveedor, dcSubTipoObjeto.DemosIncobrable
                                    DrawTextCell(layout, StringDecoder.GetString(-943692250), 0, True, extraX + 1, posY, extraWidth - 1, 100, canvas, False, False, False, 0, False)
                            End Select
                        End If
                        Select Case subType
                            Case dcSubTipoObjeto.Normal, dcSubTipoObjeto.Instalado, dcSubTipoObjeto.Devolucion, dcSubTipoObjeto.Cancelada, dcSubTipoObjeto.Reserva, dcSubTipoObjeto.DemosViables, dcSubTipoObjeto.DemosIncobrable
                                DrawTextCell(layout, StringDecoder.GetString(-943681054), 1, True, priceX + 1, posY, priceWidth - 1, 100, canvas, False, False, False, 0, False)
                                DrawTextCell(layout, StringDecoder.GetString(-943702302), 1, True, amountX + 1, posY, amountWidth - 1, 100, canvas, False, False, False, 0, False)
                            Case dcSubTipoObjeto.NotaCreditoDevProveedor, dcSubTipoObjeto.NotaCreditoDescuento
                                ' The credit-note subtypes show no price or amount in their rows,
                                ' because the subtype list used for row amounts leaves them out.
                                ' Widening the description here, after the X positions were fixed,
                                ' lets description cells run across that unused space. The
                                ' widening happens only on pages that draw the header, which are
                                ' the only pages that draw rows.
                                descriptionWidth = descriptionWidth + (priceWidth + amountWidth)
                        End Select
                End Select

                posY = nextY

                DrawRuledLine(canvas, blackPen, layout.X, posY, layout.X + layout.Ancho, posY)
                posY = posY + 2
                ' The query text embeds typeCode, documentId and _blockOffset. _blockOffset holds
                ' the id value of the last row that was completely drawn, which is how each page's
                ' query is tied to the resume point.
                items = _connection.Consultar(StringDecoder.GetString(-943681037) & CStr(typeCode) & StringDecoder.GetString(-943695374) & CStr(documentId) & StringDecoder.GetString(-943680584) & CStr(_blockOffset), True)
                Try
                    ' An empty item list prints one placeholder row instead of items. The
                    ' placeholder's texts depend on the mode and the object type.
                    If items.Rows.Count = 0 Then
                        If folioType = dcTipoFolio.Remision210 And objectType = dcTipoObjeto.CPContabilidadChequesUI218 Then
                            cellHeight = 100
                            If showCode Then
                                If Not DrawTextCell(layout, StringDecoder.GetString(-943706655), 0, False, codeX + 1, posY, codeWidth - 1, 100, canvas, False, False, False, 0, False) Then overflow = True
                            End If
                            If Not DrawTextCell(layout, StringDecoder.GetString(-943702969), 2, False, quantityX + 1, posY, quantityWidth - 1, 100, canvas, False, False, False, 0, False) Then overflow = True
                            If Not DrawTextCell(layout, StringDecoder.GetString(-943706626), 2, False, unitX + 1, posY, unitWidth - 1, 100, canvas, False, False, False, 0, False) Then overflow = True
                            If Not DrawTextCell(layout, StringDecoder.GetString(-943707067), 0, False, descriptionX + 1, posY, descriptionWidth - 1, cellHeight, canvas, True, False, True, 0, False) Then overflow = True
                            nextY = posY + cellHeight + 2
                            If Not DrawTextCell(layout, StringDecoder.GetString(-943711661), 1, False, priceX + 1, posY, priceWidth - 1, 100, canvas, False, False, False, 0, False) Then overflow = True
                            If Not DrawTextCell(layout, StringDecoder.GetString(-943711661), 1, False, amountX + 1, posY, amountWidth - 1, 100, canvas, False, False, False, 0, False) Then overflow = True

                            posY = nextY
                        Else
                            cellHeight = 100
                            If showCode Then
                                If Not DrawTextCell(layout, StringDecoder.GetString(-943706655), 0, False, codeX + 1, posY, codeWidth - 1, 100, canvas, False, False, False, 0, False) Then overflow = True
                            End If
                            If Not DrawTextCell(layout, StringDecoder.GetString(-943702969), 2, False, quantityX + 1, posY, quantityWidth - 1, 100, canvas, False, False, False, 0, False) Then overflow = True
                            If Not DrawTextCell(layout, StringDecoder.GetString(-943706626), 2, False, unitX + 1, posY, unitWidth - 1, 100, canvas, False, False, False, 0, False) Then overflow = True
                            ' For the placeholder description, checks print the check prefix and
                            ' concept joined by a separator. Purchase orders and work estimates
                            ' print fixed texts. Every other type prints the caller's
                            ' emptyDescription.
                            Select Case objectType
                                Case dcTipoObjeto.CPContabilidadChequesUI218
                                    If Not DrawTextCell(layout, checkPrefix & StringDecoder.GetString(-943704790) & checkConcept, 0, False, descriptionX + 1, posY, descriptionWidth - 1, cellHeight, canvas, True, False, True, 0, False) Then overflow = True
                                Case dcTipoObjeto.CPOrdenesCompra220
                                    If Not DrawTextCell(layout, StringDecoder.GetString(-943707128), 0, False, descriptionX + 1, posY, descriptionWidth - 1, cellHeight, canvas, True, False, True, 0, False) Then overflow = True
                                Case dcTipoObjeto.CPEstimacionesObras221
                                    If Not DrawTextCell(layout, StringDecoder.GetString(-943680563), 0, False, descriptionX + 1, posY, descriptionWidth - 1, cellHeight, canvas, True, False, True, 0, False) Then overflow = True
                                Case Else
                                    If Not DrawTextCell(layout, emptyDescription, 0, False, descriptionX + 1, posY, descriptionWidth - 1, cellHeight, canvas, True, False, True, 0, False) Then overflow = True
                            End Select
                            nextY = posY + cellHeight + 2
                            ' With no items, the caller's subtotal text fills both the price
                            ' column and the amount column of the placeholder row.
                            If Not DrawTextCell(layout, subtotalText, 1, False, priceX + 1, posY, priceWidth - 1, 100, canvas, False, False, False, 0, False) Then overflow = True
                            If Not DrawTextCell(layout, subtotalText, 1, False, amountX + 1, posY, amountWidth - 1, 100, canvas, False, False, False, 0, False) Then overflow = True
                            posY = nextY
                            ' With _pendingFlags = 1 a tax summary goes under the placeholder row.
                            ' Every document tax adds its catalog label, but only tax numbers 1
                            ' and 2 add base, rate and amount and set hasTax, so a separator is
                            ' inserted only after a 1 or 2 entry. The rate is Porcentaje / 100;
                            ' for example 16 gives 0.16, printed with 6 decimals. The amount is
                            ' Valor / exchangeRate. CDec(taxBase) throws if taxBase is not
                            ' numeric.
                            If _pendingFlags = 1 Then
                                taxSummary = StringDecoder.GetString(-943680536)
                                taxSummary = taxSummary & StringDecoder.GetString(-943680522)
                                hasTax = False
                                For Each docTax In documentTaxes.Impuestos
                                    rate = docTax.Porcentaje / 100
                                    If hasTax Then taxSummary = taxSummary & StringDecoder.GetString(-943712813)
                                    taxSummary = taxSummary & StringDecoder.GetString(-943681001) & clsIdiomas.MostrarCatalogoFiscal(AppGlobals.Connection, StringDecoder.GetString(-943680968), docTax.Codigo, String.Empty, False)
                                    Select Case docTax.NumeroImpuesto
                                        Case 1
                                            taxSummary = taxSummary & StringDecoder.GetString(-943680949) & AppGlobals.Functions.DecimalSinCero(CDec(taxBase)) & StringDecoder.GetString(-943680936) & AppGlobals.Functions.Formato(rate, tvTipoCampo.Importe, 6, True, False) & StringDecoder.GetString(-943680920) & AppGlobals.Functions.DecimalSinCero(docTax.Valor / exchangeRate)
                                            hasTax = True
                                        Case 2
                                            taxSummary = taxSummary & StringDecoder.GetString(-943680949) & AppGlobals.Functions.DecimalSinCero(CDec(taxBase)) & StringDecoder.GetString(-943680936) & AppGlobals.Functions.Formato(rate, tvTipoCampo.Importe, 6, True, False) & StringDecoder.GetString(-943680920) & AppGlobals.Functions.DecimalSinCero(docTax.Valor / exchangeRate)
                                            hasTax = True
                                    End Select
                                Next

                                ' The summary box is 300 units tall, starts 2 units above nextY,
                                ' spans _imageWidth from the code column, and uses a font one
                                ' point below the layout size where other calls pass 0.
                                cellHeight = 300

                                If Not DrawTextCell(layout, taxSummary, 0, False, codeX + 1, nextY - 2, _imageWidth, cellHeight, canvas, True, False, True, layout.TamañoLetra - 1, False) Then overflow = True
                                nextY = nextY + cellHeight
                            End If
                        End If
                    Else
                        ' rowIndex mirrors the loop position in items.Rows, so the owner-group
                        ' check further down can look at the following row.
                        rowIndex = 0
                        serialNumbers = String.Empty
                        For Each row In items.Rows
                            ' _lastCode counts every row the loop visits, whether shown or not,
                            ' and keeps counting across calls. It is the line number used for the
                            ' retention lookup further down.
                            _lastCode = _lastCode + 1
                            showRow = 0
                            If folioType = dcTipoFolio.Remision210 Then
                                ' And binds tighter than Or here. In Remision mode, entry/exit
                                ' types 204 and 205 show rows whose flag column equals 1, and
                                ' every other type shows rows whose flag is below 3.
                                If (objectType = dcTipoObjeto.CPCXCEntradasSalidas204 Or objectType = dcTipoObjeto.CPCXCEntradasSalida205) And CByte(row(StringDecoder.GetString(-943715301))) = 1 Or Not objectType = dcTipoObjeto.CPCXCEntradasSalidas204 And Not objectType = dcTipoObjeto.CPCXCEntradasSalida205 And CByte(row(StringDecoder.GetString(-943715301))) < 3 Then showRow = 1
                                If objectType = dcTipoObjeto.CPCXCEntradasSalidas204 Or objectType = dcTipoObjeto.CPCXCEntradasSalida205 Then
                                    ' For Normal entry/exit documents, a kind-7 row collects
                                    ' serial numbers from the rows after it, ordered by id,
                                    ' stopping at the next row whose flag equals 1. Each
                                    ' qualifying later row rebuilds serialNumbers from scratch,
                                    ' with one prefix for a single serial and another for several,
                                    ' so only the last qualifying row's serials remain.
                                    If subType = dcSubTipoObjeto.Normal And CInt(row(StringDecoder.GetString(-943718184))) = 7 Then
                                        serialNumbers = String.Empty
                                        For Each nextRow In items.Rows
                                            If CLng(nextRow(StringDecoder.GetString(-943717056))) > CLng(row(StringDecoder.GetString(-943717056))) Then
                                                If CLng(nextRow(StringDecoder.GetString(-943715301))) = 1 Then Exit For
                                                If CByte(nextRow(StringDecoder.GetString(-943704795))) = 1 Then
                                                    serials = _connection.CargarSerieLotePedimento(CLng(nextRow(StringDecoder.GetString(-943717056))))
                                                    If serials.Count = 1 Then
                                                        serialNumbers = StringDecoder.GetString(-943707042)
                                                    Else
                                                        serialNumbers = StringDecoder.GetString(-943707034)
                                                    End If
                                                    For lotIndex = 1 To serials.Count
                                                        If lotIndex > 1 Then serialNumbers = serialNumbers & StringDecoder.GetString(-943707007)
                                                        serialNumbers = serialNumbers & CType(serials(lotIndex), celSerieLotePedimento).NumeroSerie
                                                    Next
                                                End If
                                            End If
                                        Next
                                    End If
                                    ' includeAll additionally shows rows whose flag is 0 for types
                                    ' 204 and 205.
                                    If CByte(row(StringDecoder.GetString(-943715301))) = 0 And includeAll Then showRow = 1
                                End If
                            Else
                                ' Outside Remision mode, type 204 shows rows with flag 1 and other
                                ' types show rows with flag below 3. Type 204 also shows any row
                                ' marked for serials, customs entries or lots when the subtype is
                                ' Normal or DemosIncobrable, and rows with flag 0 when includeAll
                                ' is set.
                                If objectType = dcTipoObjeto.CPCXCEntradasSalidas204 And CByte(row(StringDecoder.GetString(-943715301))) = 1 Or Not objectType = dcTipoObjeto.CPCXCEntradasSalidas204 And CByte(row(StringDecoder.GetString(-943715301))) < 3 Then showRow = 1
                                If objectType = dcTipoObjeto.CPCXCEntradasSalidas204 And (subType = dcSubTipoObjeto.Normal Or subType = dcSubTipoObjeto.DemosIncobrable) And (CByte(row(StringDecoder.GetString(-943704795))) = 1 Or CByte(row(StringDecoder.GetString(-943704769))) = 1 Or CByte(row(StringDecoder.GetString(-943715924))) = 1) Then showRow = 1
                                If objectType = dcTipoObjeto.CPCXCEntradasSalidas204 And CByte(row(StringDecoder.GetString(-943715301))) = 0 And includeAll Then showRow = 1
                            End If

                            ' A hidden row draws nothing but still reaches the bookkeeping after
                            ' this block, so the resume point moves past it.
                            If showRow = 1 Then
                                lots = Nothing
                                ' The serial, customs and lot collection is loaded under the same
                                ' three-flag test that later reads it and releases it, so lots is
                                ' never Nothing where it is used.
                                If CByte(row(StringDecoder.GetString(-943704795))) = 1 Or CByte(row(StringDecoder.GetString(-943704769))) = 1 Or CByte(row(StringDecoder.GetString(-943715924))) = 1 Then lots = _connection.CargarSerieLotePedimento(CLng(row(StringDecoder.GetString(-943717056))))
                                cellHeight = 100
                                ' A row's main cells are drawn only when no continuation is
                                ' pending (_noteTextOffset = 0). When _noteTextOffset is nonzero, the
                                ' cells are skipped and only the note text continues. When
                                ' _lotTextOffset is nonzero while _noteTextOffset is 0, the whole block is
                                ' skipped and only the lot text continues.
                                If _noteTextOffset <> 0 Or _lotTextOffset = 0 Then
                                    If _noteTextOffset = 0 Then
                                        ' The description cell is given 300 units of height, while
                                        ' every other main cell of the row is 100 tall.
                                        cellHeight = 300
                                        description = CStr(row(StringDecoder.GetString(-943716328)))
                                        ' An empty description is replaced by a fixed text, so the
                                        ' cell is never blank.
                                        If description = String.Empty Then description = StringDecoder.GetString(-943718069)
                                        ' serialNumbers is reset only at the start of the loop and
                                        ' inside the kind-7 scan, so the appended serials are
                                        ' those collected for the most recent kind-7 row.
                                        If CInt(row(StringDecoder.GetString(-943718184))) = 7 AndAlso serialNumbers.Length > 0 Then description = description & StringDecoder.GetString(-943704790) & serialNumbers

                                        If _pendingFlags = 1 And CStr(row(StringDecoder.GetString(-943706931))).Length > 0 Then description = description & StringDecoder.GetString(-943712826)

                                        ' The description is the only row cell whose failure ends
                                        ' the page at once. The row id is not recorded, so the
                                        ' same row comes back from the next page's query and is
                                        ' drawn again from its start. The cell is narrowed by
                                        ' ownerColumnsWidth in owner-detail mode.
                                        If Not DrawTextCell(layout, description, 0, False, descriptionX + 1, posY, descriptionWidth - 1 - ownerColumnsWidth, cellHeight, canvas, True, False, True, 0, False) Then
                                            overflow = True
                                            result = 2
                                            GoTo Res
                                        End If

                                        ' Everything stacked under the row, such as the discount
                                        ' line, tax lines and notes, starts from nextY, which
                                        ' begins 2 units below the description cell.
                                        nextY = posY + cellHeight + 2

                                        If showCode Then
                                            ' The code column is filled only for three source
                                            ' types; any other source type leaves it blank. Sales
                                            ' and purchase sources show the owner code instead of
                                            ' the item code in owner-detail mode when that code is
                                            ' present. The general source type prefers an
                                            ' alternate code column when it is not null.
                                            Select Case sourceType
                                                Case dcTipoObjeto.CXPDatosComprasUI0, dcTipoObjeto.CXCDatosVentasUI2
                                                    If Not detailByOwner Or objectType <> dcTipoObjeto.CXCDatosImpresion201 OrElse row.IsNull(StringDecoder.GetString(-943704674)) Then
                                                        If Not DrawTextCell(layout, CStr(row(StringDecoder.GetString(-943706937))), 0, False, codeX + 1, posY, codeWidth - 1, 100, canvas, False, False, False, 0, True) Then overflow = True
                                                    Else
                                                        If Not DrawTextCell(layout, CStr(row(StringDecoder.GetString(-943704674))), 0, False, codeX + 1, posY, codeWidth - 1, 100, canvas, False, False, False, 0, True) Then overflow = True
                                                    End If
                                                Case dcTipoObjeto.CXCGeneralUI3
                                                    If row.IsNull(StringDecoder.GetString(-943680899)) Then
                                                        If Not DrawTextCell(layout, CStr(row(StringDecoder.GetString(-943706937))), 0, False, codeX + 1, posY, codeWidth - 1, 100, canvas, False, False, False, 0, True) Then overflow = True
                                                    Else
                                                        If Not DrawTextCell(layout, CStr(row(StringDecoder.GetString(-943680899))), 0, False, codeX + 1, posY, codeWidth - 1, 100, canvas, False, False, False, 0, True) Then overflow = True
                                                    End If
                                            End Select
                                        End If

                                        ' Quantity and unit are drawn unless the row belongs to an
                                        ' owner in owner-detail mode. Quantity uses the company's
                                        ' decimal setting for sales amounts and is right-aligned.
                                        If Not detailByOwner Or objectType <> dcTipoObjeto.CXCDatosImpresion201 OrElse row.IsNull(StringDecoder.GetString(-943704707)) Then
                                            If Not DrawTextCell(layout, AppGlobals.Functions.Formato(CDec(row(StringDecoder.GetString(-943717442))), tvTipoCampo.Importe, company.DecimalImportesVenta, True, False), 1, False, quantityX + 1, posY, quantityWidth - 1, 100, canvas, False, False, False, 0, True) Then overflow = True
                                            unitText = String.Empty
                                            Select Case objectType
                                                Case dcTipoObjeto.CPCXCEntradasSalidas204, dcTipoObjeto.CPCXCEntradasSalida205
                                                    ' And binds tighter than Or. Entry/exit rows use a
                                                    ' fixed unit text when their unit is empty, or when
                                                    ' a kind-6 row's document date falls within a fixed
                                                    ' date window. Otherwise the unit goes through
                                                    ' CFDCaracter and is centred. Other types print the
                                                    ' raw unit left-aligned, and only when it is not
                                                    ' empty.
                                                    If CStr(row(StringDecoder.GetString(-943704759))).Length = 0 Or documentDate.Date >= #6/1/2012# And documentDate.Date <= #12/31/2012# And CInt(row(StringDecoder.GetString(-943718184))) = 6 Then
                                                        unitText = StringDecoder.GetString(-943704765)
                                                    Else
                                                        unitText = AppGlobals.Functions.CFDCaracter(CStr(row(StringDecoder.GetString(-943704759))), False)
                                                    End If
                                                    If Not DrawTextCell(layout, unitText, 2, False, unitX + 1, posY, unitWidth - 1, 100, canvas, False, False, False, 0, True) Then overflow = True
                                                Case Else
                                                    If CStr(row(StringDecoder.GetString(-943704759))).Length > 0 Then
                                                        unitText = CStr(row(StringDecoder.GetString(-943704759)))
                                                        If Not DrawTextCell(layout, unitText, 0, False, unitX + 1, posY, unitWidth - 1, 100, canvas, False, False, False, 0, True) Then overflow = True
                                                    End If
                                            End Select
                                        Else
                                            ' Owner rows span the merged quantity and unit cell
                                            ' with the owner name. A 0–3 code then marks the two
                                            ' narrow columns: 1 puts the second text in the first
                                            ' column, 2 puts it in the second, 3 puts it in both,
                                            ' and 0 uses the first text in both. Any other value
                                            ' leaves both columns empty.
                                            If Not DrawTextCell(layout, CStr(row(StringDecoder.GetString(-943704707))), 0, False, quantityX + 1, posY, quantityWidth + unitWidth - 1, 100, canvas, False, False, False, 0, True) Then overflow = True
                                            Select Case CByte(row(StringDecoder.GetString(-943694197)))
                                                Case 0
                                                    If Not DrawTextCell(layout, StringDecoder.GetString(-943680893), 0, False, firstColumnX + 1, posY, firstColumnWidth - 1, 100, canvas, False, False, False, 0, True) Then overflow = True
                                                    If Not DrawTextCell(layout, StringDecoder.GetString(-943680893), 0, False, secondColumnX + 1, posY, secondColumnWidth - 1, 100, canvas, False, False, False, 0, True) Then overflow = True
                                                Case 1
                                                    If Not DrawTextCell(layout, StringDecoder.GetString(-943680870), 0, False, firstColumnX + 1, posY, firstColumnWidth - 1, 100, canvas, False, False, False, 0, True) Then overflow = True
                                                    If Not DrawTextCell(layout, StringDecoder.GetString(-943680893), 0, False, secondColumnX + 1, posY, secondColumnWidth - 1, 100, canvas, False, False, False, 0, True) Then overflow = True
                                                Case 2
                                                    If Not DrawTextCell(layout, StringDecoder.GetString(-943680893), 0, False, firstColumnX + 1, posY, firstColumnWidth - 1, 100, canvas, False, False, False, 0, True) Then overflow = True
                                                    If Not DrawTextCell(layout, StringDecoder.GetString(-943680870), 0, False, secondColumnX + 1, posY, secondColumnWidth - 1, 100, canvas, False, False, False, 0, True) Then overflow = True
                                                Case 3
                                                    If Not DrawTextCell(layout, StringDecoder.GetString(-943680870), 0, False, firstColumnX + 1, posY, firstColumnWidth - 1, 100, canvas, False, False, False, 0, True) Then overflow = True
                                                    If Not DrawTextCell(layout, StringDecoder.GetString(-943680870), 0, False, secondColumnX + 1, posY, secondColumnWidth - 1, 100, canvas, False, False, False, 0, True) Then overflow = True
                                            End Select
                                        End If

                                        If warehouseColumns > 0 Then
                                            ' Warehouse codes are looked up per row through
                                            ' MostrarCodigoAlmacen from the row's warehouse ids.
                                            If Not DrawTextCell(layout, AppGlobals.Variables.MostrarCodigoAlmacen(_connection, CLng(row(StringDecoder.GetString(-943714588))), String.Empty), 2, False, warehouseX + 1, posY, warehouseWidth - 1, 100, canvas, False, False, False, 0, True) Then overflow = True
                                        End If
                                        If warehouseColumns = 2 Then
                                            If Not DrawTextCell(layout, AppGlobals.Variables.MostrarCodigoAlmacen(_connection, CLng(row(StringDecoder.GetString(-943699599))), String.Empty), 2, False, targetWarehouseX + 1, posY, targetWarehouseWidth - 1, 100, canvas, False, False, False, 0, True) Then overflow = True
                                        End If

                                        ' Price and amount are drawn only for the subtypes listed
                                        ' here; credit notes for supplier returns and for
                                        ' discounts draw neither.
                                        Select Case subType
                                            Case dcSubTipoObjeto.Normal, dcSubTipoObjeto.Instalado, dcSubTipoObjeto.Devolucion, dcSubTipoObjeto.Cancelada, dcSubTipoObjeto.Reserva, dcSubTipoObjeto.DemosViables, dcSubTipoObjeto.DemosIncobrable
                                                ' When prices exclude tax, the unit price is the
                                                ' price column divided by exchangeRate, and the
                                                ' amount is price × quantity / exchangeRate.
                                                ' Example: price 250, quantity 4, exchangeRate 20
                                                ' gives 12.50 and 50.00. Sales sources use the
                                                ' sales-price decimals. General sources, and fiscal
                                                ' invoices from other sources, use the purchase-cost
                                                ' decimals. Any other source prints no unit price.
                                                If Not pricesIncludeTax Then
                                                    Select Case sourceType
                                                        Case dcTipoObjeto.CXCDatosVentasUI2
                                                            If Not DrawTextCell(layout, AppGlobals.Functions.Formato(CDec(row(StringDecoder.GetString(-943714819))) / exchangeRate, tvTipoCampo.Importe, company.DecimalPreciosVenta, True, False), 1, False, priceX + 1, posY, priceWidth - 1, 100, canvas, False, False, False, 0, True) Then overflow = True
                                                        Case dcTipoObjeto.CXCGeneralUI3
                                                            If Not DrawTextCell(layout, AppGlobals.Functions.Formato(CDec(row(StringDecoder.GetString(-943714819))) / exchangeRate, tvTipoCampo.Importe, company.DecimalCostosCompra, True, False), 1, False, priceX + 1, posY, priceWidth - 1, 100, canvas, False, False, False, 0, True) Then overflow = True
                                                        Case Else
                                                            Select Case objectType
                                                                Case dcTipoObjeto.FacturaFiscalV401, dcTipoObjeto.FacturaFiscalV402, dcTipoObjeto.FacturaCreditoFiscalV403
                                                                    If Not DrawTextCell(layout, AppGlobals.Functions.Formato(CDec(row(StringDecoder.GetString(-943714819))) / exchangeRate, tvTipoCampo.Importe, company.DecimalCostosCompra, True, False), 1, False, priceX + 1, posY, priceWidth - 1, 100, canvas, False, False, False, 0, True) Then overflow = True
                                                            End Select
                                                    End Select
                                                    If Not DrawTextCell(layout, AppGlobals.Functions.Formato(CDec(row(StringDecoder.GetString(-943714819))) * CDec(row(StringDecoder.GetString(-943717442))) / exchangeRate, tvTipoCampo.Importe, company.DecimalImportesVenta, True, False), 1, False, amountX + 1, posY, amountWidth - 1, 100, canvas, False, False, False, 0, True) Then overflow = True
                                                    ' A positive per-unit discount adds a second line
                                                    ' below the row: a label in the price column and
                                                    ' discount × quantity / exchangeRate in the amount
                                                    ' column, after a prefix. For a discount of 10 on 4
                                                    ' units at rate 1 it prints 40, and nextY drops by
                                                    ' 100.
                                                    If CDec(row(StringDecoder.GetString(-943704649))) > 0D Then
                                                        discountY = nextY
                                                        cellHeight = 100
                                                        If Not DrawTextCell(layout, StringDecoder.GetString(-943706536), 1, False, priceX + 1, discountY, priceWidth - 1, cellHeight, canvas, False, False, False, 0, True) Then overflow = True
                                                        If Not DrawTextCell(layout, StringDecoder.GetString(-943718328) & AppGlobals.Functions.Formato(CDec(row(StringDecoder.GetString(-943704649))) * CDec(row(StringDecoder.GetString(-943717442))) / exchangeRate, tvTipoCampo.Importe, company.DecimalImportesVenta, True, False), 1, False, amountX + 1, discountY, amountWidth - 1, 100, canvas, False, False, False, 0, True) Then overflow = True
                                                        discountY = discountY + cellHeight
                                                        If discountY > nextY Then nextY = discountY
                                                    End If
                                                Else
                                                    ' When prices include tax, the unit price is shown
                                                    ' net of discount, (price − discount) /
                                                    ' exchangeRate, for two source types only. The
                                                    ' amount comes straight from the row's total column
                                                    ' divided by exchangeRate, and no separate discount
                                                    ' line is drawn.
                                                    Select Case sourceType
                                                        Case dcTipoObjeto.CXCDatosVentasUI2
                                                            If Not DrawTextCell(layout, AppGlobals.Functions.Formato((CDec(row(StringDecoder.GetString(-943714819))) - CDec(row(StringDecoder.GetString(-943704649)))) / exchangeRate, tvTipoCampo.Importe, company.DecimalPreciosVenta, True, False), 1, False, priceX + 1, posY, priceWidth - 1, 100, canvas, False, False, False, 0, True) Then overflow = True
                                                        Case dcTipoObjeto.CXCGeneralUI3
                                                            If Not DrawTextCell(layout, AppGlobals.Functions.Formato((CDec(row(StringDecoder.GetString(-943714819))) - CDec(row(StringDecoder.GetString(-943704649)))) / exchangeRate, tvTipoCampo.Importe, company.DecimalCostosCompra, True, False), 1, False, priceX + 1, posY, priceWidth - 1, 100, canvas, False, False, False, 0, True) Then overflow = True
                                                    End Select
                                                    If Not DrawTextCell(layout, AppGlobals.Functions.Formato(CDec(row(StringDecoder.GetString(-943714825))) / exchangeRate, tvTipoCampo.Importe, company.DecimalImportesVenta, True, False), 1, False, amountX + 1, posY, amountWidth - 1, 100, canvas, False, False, False, 0, True) Then overflow = True
                                                End If
                                        End Select

                                        ' In detailed mode, each row with a non-empty tax-key
                                        ' column gets its own tax line. Kinds 5 and 6 get their
                                        ' own opening text and all other kinds share one. Two row
                                        ' fields then follow.
                                        If _pendingFlags = 1 And CStr(row(StringDecoder.GetString(-943706931))).Length > 0 Then
                                            taxLine = String.Empty
                                            If CInt(row(StringDecoder.GetString(-943718184))) = 5 Then
                                                taxLine = StringDecoder.GetString(-943680875)
                                            ElseIf CInt(row(StringDecoder.GetString(-943718184))) = 6 Then
                                                taxLine = StringDecoder.GetString(-943680840)
                                            Else
                                                taxLine = StringDecoder.GetString(-943680536)
                                            End If
                                            taxLine = taxLine & StringDecoder.GetString(-943680817) & CStr(row(StringDecoder.GetString(-943706931))) & StringDecoder.GetString(-943680826) & CStr(row(StringDecoder.GetString(-943714562)))
                                            netAmount = String.Empty
                                            grossAmount = String.Empty
                                            ' The net amount is price × quantity minus discount ×
                                            ' quantity, divided by exchangeRate. Example: price
                                            ' 250, quantity 4, discount 10, rate 1 gives 960 net
                                            ' and 1000 gross. With tax-inclusive prices both take
                                            ' the row total divided by the rate.
                                            If Not pricesIncludeTax Then
                                                netAmount = AppGlobals.Functions.Formato((CDec(row(StringDecoder.GetString(-943714819))) * CDec(row(StringDecoder.GetString(-943717442))) - CDec(row(StringDecoder.GetString(-943704649))) * CDec(row(StringDecoder.GetString(-943717442)))) / exchangeRate, tvTipoCampo.Importe, company.DecimalImportesVenta, True, False)
                                                grossAmount = AppGlobals.Functions.Formato(CDec(row(StringDecoder.GetString(-943714819))) * CDec(row(StringDecoder.GetString(-943717442))) / exchangeRate, tvTipoCampo.Importe, company.DecimalImportesVenta, True, False)
                                            Else
                                                grossAmount = AppGlobals.Functions.Formato(CDec(row(StringDecoder.GetString(-943714825))) / exchangeRate, tvTipoCampo.Importe, company.DecimalImportesVenta, True, False)
                                                netAmount = grossAmount
                                            End If
                                            ' A document tax is listed for the row only if its
                                            ' rate equals the row's own rate column for that tax
                                            ' number, 1 or 2. Each listed tax shows netAmount as
                                            ' the base, the row rate with 4 decimals, and the
                                            ' row's tax amount divided by exchangeRate. netAmount
                                            ' is parsed back from its formatted text with CDec.
                                            hasItemTax = False
                                            For Each itemTax In documentTaxes.Impuestos
                                                matches = 0
                                                Select Case itemTax.NumeroImpuesto
                                                    Case 1
                                                        If itemTax.Porcentaje = CDec(row(StringDecoder.GetString(-943706927))) Then matches = 1
                                                    Case 2
                                                        If itemTax.Porcentaje = CDec(row(StringDecoder.GetString(-943706902))) Then matches = 1
                                                End Select
                                                If matches = 1 Then
                                                    If hasItemTax Then taxLine = taxLine & StringDecoder.GetString(-943712813)
                                                    taxLine = taxLine & StringDecoder.GetString(-943681001) & clsIdiomas.MostrarCatalogoFiscal(AppGlobals.Connection, StringDecoder.GetString(-943680968), itemTax.Codigo, String.Empty, False)
                                                    Select Case itemTax.NumeroImpuesto
                                                        Case 1
                                                            taxLine = taxLine & StringDecoder.GetString(-943680949) & AppGlobals.Functions.DecimalSinCero(CDec(netAmount)) & StringDecoder.GetString(-943680936) & AppGlobals.Functions.Formato(CDec(row(StringDecoder.GetString(-943706927))), tvTipoCampo.Importe, 4, True, False) & StringDecoder.GetString(-943680920) & AppGlobals.Functions.DecimalSinCero(CDec(row(StringDecoder.GetString(-943706905))) / exchangeRate)
                                                            hasItemTax = True
                                                        Case 2
                                                            taxLine = taxLine & StringDecoder.GetString(-943680949) & AppGlobals.Functions.DecimalSinCero(CDec(netAmount)) & StringDecoder.GetString(-943680936) & AppGlobals.Functions.Formato(CDec(row(StringDecoder.GetString(-943706902))), tvTipoCampo.Importe, 4, True, False) & StringDecoder.GetString(-943680920) & AppGlobals.Functions.DecimalSinCero(CDec(row(StringDecoder.GetString(-943706896))) / exchangeRate)
                                                            hasItemTax = True
                                                    End Select
                                                End If
                                            Next
                                            ' The per-row tax line box is 300 units tall. Like the
                                            ' summary, it starts 2 units above nextY, spans
                                            ' _imageWidth and uses the smaller font.
                                            cellHeight = 300
                                            If Not DrawTextCell(layout, taxLine, 0, False, codeX + 1, nextY - 2, _imageWidth, cellHeight, canvas, True, False, True, layout.TamañoLetra - 1, False) Then overflow = True
                                            nextY = nextY + cellHeight
                                            If retention IsNot Nothing Then
                                                ' The retention entry is looked up by the running
                                                ' _lastCode together with the row's item code.
                                                retentionItem = retention.BuscarPartida(_lastCode, CStr(row(StringDecoder.GetString(-943706937))))
                                                If retentionItem IsNot Nothing Then
                                                    ' The withheld line shows 6% of netAmount, which is
                                                    ' already divided by exchangeRate. For a net of
                                                    ' 1000, it shows 60.
                                                    taxLine = StringDecoder.GetString(-943680791) & AppGlobals.Functions.DecimalSinCero(CDec(netAmount)) & StringDecoder.GetString(-943680779) & AppGlobals.Functions.DecimalSinCero(CDec(CDec(netAmount) * 0.06))
                                                    cellHeight = 300
                                                    If Not DrawTextCell(layout, taxLine, 0, False, codeX + 1, nextY - 2, _imageWidth, cellHeight, canvas, True, False, True, layout.TamañoLetra - 1, False) Then overflow = True
                                                    nextY = nextY + cellHeight
                                                End If
                                            End If
                                        End If
                                    End If

                                    ' extraText collects the row's note: a row text when there are
                                    ' no warehouse columns, then the stored observations, then
                                    ' owner details. Each piece ends with the same terminator
                                    ' string.
                                    extraText = String.Empty
                                    If warehouseColumns = 0 AndAlso Not row.IsNull(StringDecoder.GetString(-943702934)) AndAlso CStr(row(StringDecoder.GetString(-943702934))) <> String.Empty Then extraText = CStr(row(StringDecoder.GetString(-943702934))) & StringDecoder.GetString(-943712826)
                                    ' Observations are read from the database once for every shown
                                    ' row that reaches this point, keyed by the row id.
                                    observations = _connection.LeerObservaciones(dcTipoObjeto.CPCXCEntradasSalidas49, CLng(row(StringDecoder.GetString(-943717056))))
                                    If observations.Length > 0 Then extraText = extraText & observations & StringDecoder.GetString(-943712826)
                                    If detailByOwner AndAlso objectType = dcTipoObjeto.CXCDatosImpresion201 AndAlso Not row.IsNull(StringDecoder.GetString(-943678185)) Then
                                        ' Owner details print once, at the last row of a run of
                                        ' consecutive rows with the same owner id. A row qualifies
                                        ' when it is the final row of the result, or when the row
                                        ' after it carries a different owner id.
                                        If rowIndex = items.Rows.Count - 1 OrElse rowIndex < items.Rows.Count - 1 AndAlso CLng(items.Rows(rowIndex + 1)(StringDecoder.GetString(-943678185))) <> CLng(row(StringDecoder.GetString(-943678185))) Then
                                            ownerTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943678155) & CStr(CLng(row(StringDecoder.GetString(-943678185)))), True)
                                            Try
                                                If ownerTable.Rows.Count > 0 Then
                                                    ownerRow = ownerTable.Rows(0)
                                                    ' Each owner field goes through
                                                    ' LicenseManager.DecodeCipherText before printing,
                                                    ' and an empty field drops its separator. IIf
                                                    ' evaluates both branches, so DecodeCipherText also
                                                    ' runs on fields whose text ends up unused.
                                                    extraText = extraText & LicenseManager.DecodeCipherText(CStr(ownerRow(StringDecoder.GetString(-943717850)))) & CStr(IIf(CStr(ownerRow(StringDecoder.GetString(-943715989))).Length > 0, StringDecoder.GetString(-943678104) & LicenseManager.DecodeCipherText(CStr(ownerRow(StringDecoder.GetString(-943715989)))), String.Empty)) & CStr(IIf(CStr(ownerRow(StringDecoder.GetString(-943718184))).Length > 0, StringDecoder.GetString(-943678108) & LicenseManager.DecodeCipherText(CStr(ownerRow(StringDecoder.GetString(-943718184)))), String.Empty)) & StringDecoder.GetString(-943712813)
                                                    extraText = extraText & CStr(IIf(CStr(ownerRow(StringDecoder.GetString(-943714849))).Length > 0, LicenseManager.DecodeCipherText(CStr(ownerRow(StringDecoder.GetString(-943714849)))) & StringDecoder.GetString(-943707007), String.Empty))
                                                    extraText = extraText & CStr(IIf(CStr(ownerRow(StringDecoder.GetString(-943714845))).Length > 0, LicenseManager.DecodeCipherText(CStr(ownerRow(StringDecoder.GetString(-943714845)))) & StringDecoder.GetString(-943712813), String.Empty))
                                                    extraText = extraText & CStr(IIf(CStr(ownerRow(StringDecoder.GetString(-943717442))).Length > 0, LicenseManager.DecodeCipherText(CStr(ownerRow(StringDecoder.GetString(-943717442)))), String.Empty)) & CStr(IIf(CStr(ownerRow(StringDecoder.GetString(-943714825))).Length > 0, StringDecoder.GetString(-943678096) & LicenseManager.DecodeCipherText(CStr(ownerRow(StringDecoder.GetString(-943714825)))), String.Empty))
                                                    ownerRow = Nothing
                                                End If
                                            Finally
                                                ' The owner table is disposed in a Finally, so it is
                                                ' released even if reading or decoding a field
                                                ' throws.
                                                If ownerTable IsNot Nothing Then ownerTable.Dispose()
                                            End Try
                                        End If
                                    End If

                                    ' In owner-detail mode for other object types, a row that has
                                    ' an owner adds a note line with the owner code and name.
                                    If detailByOwner AndAlso objectType <> dcTipoObjeto.CXCDatosImpresion201 AndAlso Not row.IsNull(StringDecoder.GetString(-943704707)) Then extraText = extraText & StringDecoder.GetString(-943704689) & CStr(row(StringDecoder.GetString(-943704674))) & StringDecoder.GetString(-943704659) & CStr(row(StringDecoder.GetString(-943704707))) & StringDecoder.GetString(-943712813)

                                    ' If a cell overflowed while the row has note text, the note
                                    ' restarts from the start on the next page. Because
                                    ' _noteTextOffset is nonzero there, the row's main cells are
                                    ' skipped on that page.
                                    If overflow AndAlso extraText.Length > 0 Then _noteTextOffset = 1

                                    ' An overflowed row jumps straight to the bookkeeping. There
                                    ' no rule is drawn, the resume point is not moved, and the
                                    ' page ends with result 2.
                                    If overflow Then GoTo SkipLine

                                    If extraText.Length > 0 Then
                                        ' When the row's cells were skipped, nextY still sits 2
                                        ' units above the header rule's gap, so adding 2 starts
                                        ' the continuation right under that gap.
                                        If _noteTextOffset <> 0 Then nextY = nextY + 2
                                        textStart = _noteTextOffset
                                        ' An offset of 1 is the restart marker and means "start
                                        ' from character 0", so it is turned back into 0 here.
                                        If textStart = 1 Then textStart = 0
                                        ' The note box runs from nextY down to 6 units above the
                                        ' layout bottom. Example: layout.Y 200, Alto 2800 and
                                        ' nextY 2700 give 294 units. A negative height means no
                                        ' room: an unstarted note sets the restart marker, and the
                                        ' page ends.
                                        cellHeight = layout.Y + layout.Alto - nextY - 6
                                        If cellHeight < 0 Then
                                            If textStart = 0 Then _noteTextOffset = 1
                                            result = 2
                                            GoTo Res
                                        End If
                                        ' Object types 201, 202 and 204 use the wide note box only
                                        ' for notes longer than 300 characters. Every other type
                                        ' always uses it. The wide box starts 100 units in from
                                        ' the left edge and spans the layout width minus the price
                                        ' column. The narrow box stays inside the description
                                        ' column.
                                        wideNote = 0
                                        Select Case objectType
                                            Case dcTipoObjeto.CXCDatosImpresion201, dcTipoObjeto.CXPDatosCompras202, dcTipoObjeto.CPCXCEntradasSalidas204
                                                If extraText.Length > 300 Then wideNote = 1
                                            Case Else
                                                wideNote = 1
                                        End Select
                                        If wideNote = 1 Then
                                            ' This MeasureString overload writes the number of
                                            ' characters that fit into _noteTextOffset. The LineLimit
                                            ' flag makes it count only whole lines inside the box.
                                            ' The line count goes to a discarded temporary.
                                            Using measureFont As Font = CreateCellFont(layout, False, False, 0), measureFormat As New StringFormat(StringFormatFlags.LineLimit)
                                                canvas.MeasureString(extraText.Substring(textStart), measureFont, New SizeF(layout.Ancho - priceWidth, cellHeight), measureFormat, _noteTextOffset, 0)
                                            End Using
                                            ' Only the characters that MeasureString reported as
                                            ' fitting are drawn, from textStart onward, in the
                                            ' same box size that was measured.
                                            If _noteTextOffset > 0 Then DrawTextCell(layout, extraText.Substring(textStart, _noteTextOffset), 0, False, layout.X + 100, nextY, layout.Ancho - priceWidth, cellHeight, canvas, True, False, True, 0, True)
                                        Else
                                            Using measureFont As Font = CreateCellFont(layout, False, False, 0), measureFormat As New StringFormat(StringFormatFlags.LineLimit)
                                                canvas.MeasureString(extraText.Substring(textStart), measureFont, New SizeF(descriptionWidth - 1, cellHeight), measureFormat, _noteTextOffset, 0)
                                            End Using
                                            If _noteTextOffset > 0 Then DrawTextCell(layout, extraText.Substring(textStart, _noteTextOffset), 0, False, descriptionX + 1, nextY, descriptionWidth - 1, cellHeight, canvas, True, False, True, 0, True)
                                        End If
                                        ' If no characters fit, the page ends with the restart
                                        ' marker, so the next page starts the note over from
                                        ' character 0.
                                        If _noteTextOffset = 0 Then
                                            _noteTextOffset = 1
                                            result = 2
                                            GoTo Res
                                        End If
                                        ' Turns the count that fit into an absolute offset.
                                        ' Example: a 500-character note starting at 0 fits 320, so
                                        ' _noteTextOffset becomes 320 and the page ends. On the next
                                        ' page 180 fit, the offset reaches 500, and the note is
                                        ' complete.
                                        _noteTextOffset = _noteTextOffset + textStart
                                        If _noteTextOffset < extraText.Length Then
                                            result = 2
                                            GoTo Res
                                        End If
                                        ' nextY moves down by the whole reserved box, not by the
                                        ' measured text height. Because that box runs to 6 units
                                        ' above the layout bottom, nextY ends up 4 units above the
                                        ' bottom.
                                        nextY = nextY + (cellHeight + 2)
                                        ' Clearing the offset marks the note as finished, so the
                                        ' lot text and the next row start from scratch.
                                        _noteTextOffset = 0
                                    End If
                                End If

                                If CByte(row(StringDecoder.GetString(-943704795))) = 1 Or CByte(row(StringDecoder.GetString(-943704769))) = 1 Or CByte(row(StringDecoder.GetString(-943715924))) = 1 Then
                                    extraText = String.Empty
                                    ' Five or fewer entries use a verbose format joined by one
                                    ' separator. More than five use a compact per-entry format
                                    ' joined by another. Each entry includes only the parts whose
                                    ' flag is set on the row: serial number, customs entry with
                                    ' date and office, or lot with manufacture and expiry dates.
                                    If lots.Count <= 5 Then
                                        For Each lot In lots
                                            If extraText.Length > 0 Then extraText = extraText & StringDecoder.GetString(-943712813)
                                            If CByte(row(StringDecoder.GetString(-943704795))) = 1 Then extraText = extraText & StringDecoder.GetString(-943678065) & lot.NumeroSerie & StringDecoder.GetString(-943718069)
                                            If CByte(row(StringDecoder.GetString(-943704769))) = 1 Then extraText = extraText & StringDecoder.GetString(-943678051) & lot.NumeroPedimento & StringDecoder.GetString(-943678033) & Format(lot.FechaPedimento, StringDecoder.GetString(-943716045)) & StringDecoder.GetString(-943678020) & lot.Aduana & StringDecoder.GetString(-943718069)
                                            If CByte(row(StringDecoder.GetString(-943715924))) = 1 Then extraText = extraText & StringDecoder.GetString(-943678004) & lot.NumeroLote & StringDecoder.GetString(-943677989) & Format(lot.FechaFabricacion, StringDecoder.GetString(-943716045)) & StringDecoder.GetString(-943677980) & Format(lot.FechaCaducidad, StringDecoder.GetString(-943716045))
                                        Next
                                        ' This height is replaced when the lot box is sized below,
                                        ' so it has no effect on drawing.
                                        cellHeight = 500
                                    Else
                                        For Each lotItem In lots
                                            lotLine = String.Empty
                                            If extraText.Length > 0 Then extraText = extraText & StringDecoder.GetString(-943678449)
                                            If CByte(row(StringDecoder.GetString(-943704795))) = 1 Then lotLine = lotLine & StringDecoder.GetString(-943678458) & lotItem.NumeroSerie & StringDecoder.GetString(-943700697)
                                            If CByte(row(StringDecoder.GetString(-943704769))) = 1 Then lotLine = lotLine & StringDecoder.GetString(-943678444) & lotItem.NumeroPedimento & StringDecoder.GetString(-943678426) & Format(lotItem.FechaPedimento, StringDecoder.GetString(-943716045)) & StringDecoder.GetString(-943678409) & lotItem.Aduana & StringDecoder.GetString(-943700697)
                                            If CByte(row(StringDecoder.GetString(-943715924))) = 1 Then lotLine = lotLine & StringDecoder.GetString(-943678393) & lotItem.NumeroLote & StringDecoder.GetString(-943678382) & Format(lotItem.FechaFabricacion, StringDecoder.GetString(-943716045)) & StringDecoder.GetString(-943678337) & Format(lotItem.FechaCaducidad, StringDecoder.GetString(-943716045))
                                            ' When a compact entry ends with its separator string,
                                            ' its last character is removed before the entry is
                                            ' appended.
                                            If lotLine.EndsWith(StringDecoder.GetString(-943700697)) Then lotLine = lotLine.Substring(0, lotLine.Length - 1)
                                            extraText = extraText & lotLine
                                        Next
                                        cellHeight = 500
                                    End If
                                    If extraText.Length > 0 Then
                                        ' Lot text follows the same offset protocol as the note
                                        ' text, with _lotTextOffset as the offset. The margin here is 4
                                        ' units and the width excludes the price and amount
                                        ' columns.
                                        lotStart = _lotTextOffset
                                        ' As with the note, a stored offset of 1 means restart
                                        ' from character 0.
                                        If lotStart = 1 Then lotStart = 0
                                        ' The lot box runs from nextY to 4 units above the layout
                                        ' bottom. If the height is negative, an unstarted lot text
                                        ' sets the restart marker and the page ends.
                                        cellHeight = layout.Y + layout.Alto - nextY - 4
                                        If cellHeight < 0 Then
                                            If lotStart = 0 Then _lotTextOffset = 1
                                            result = 2
                                            GoTo Res
                                        End If
                                        ' charactersFitted goes into _lotTextOffset. Only whole lines
                                        ' that fit in the remaining height are counted.
                                        Using measureFont As Font = CreateCellFont(layout, False, False, 0), measureFormat As New StringFormat(StringFormatFlags.LineLimit)
                                            canvas.MeasureString(extraText.Substring(lotStart), measureFont, New SizeF(layout.Ancho - priceWidth - amountWidth, cellHeight), measureFormat, _lotTextOffset, 0)
                                        End Using
                                        ' Only the characters that fitted are drawn, 100 units in
                                        ' from the left edge, in the same size that was measured.
                                        If _lotTextOffset > 0 Then DrawTextCell(layout, extraText.Substring(lotStart, _lotTextOffset), 0, False, layout.X + 100, nextY, layout.Ancho - priceWidth - amountWidth, cellHeight, canvas, True, False, True, 0, True)
                                        ' If nothing fit, the restart marker is saved and the page
                                        ' ends, so the whole lot text starts again on the next
                                        ' page.
                                        If _lotTextOffset = 0 Then
                                            _lotTextOffset = 1
                                            result = 2
                                            GoTo Res
                                        End If
                                        ' Example: 900 characters of lot text starting at 0, with
                                        ' 600 fitting, leaves _lotTextOffset at 600. The next page
                                        ' continues from character 600.
                                        _lotTextOffset = _lotTextOffset + lotStart
                                        If _lotTextOffset < extraText.Length Then
                                            result = 2
                                            GoTo Res
                                        End If
                                        ' After complete lot text, nextY drops by the whole
                                        ' reserved height, and the offset is cleared so the next
                                        ' row starts fresh.
                                        nextY = nextY + (cellHeight + 2)
                                        _lotTextOffset = 0
                                    End If
                                End If
                                ' The extra column shows the owner code and name when present,
                                ' otherwise the caller's defaultInfo, otherwise nothing. It is
                                ' drawn from the row top at 500 units tall, and nextY is pushed
                                ' down to cover it. It runs on every pass through a shown row,
                                ' including continuation pages.
                                If objectType <> dcTipoObjeto.CPCXCEntradasSalidas204 Then
                                    Select Case subType
                                        Case dcSubTipoObjeto.NotaCreditoDevProveedor, dcSubTipoObjeto.DemosIncobrable
                                            extraInfo = String.Empty
                                            If Not row.IsNull(StringDecoder.GetString(-943704707)) Then
                                                extraInfo = CStr(row(StringDecoder.GetString(-943704674))) & StringDecoder.GetString(-943712813) & CStr(row(StringDecoder.GetString(-943704707)))
                                            ElseIf defaultInfo.Length > 0 Then
                                                extraInfo = defaultInfo
                                            End If
                                            cellHeight = 500
                                            If Not DrawTextCell(layout, extraInfo, 0, False, extraX + 1, posY, extraWidth - 1, cellHeight, canvas, True, False, True, 0, False) Then overflow = True
                                            If posY + cellHeight > nextY Then nextY = posY + cellHeight
                                    End Select
                                End If
                                ' The next row starts 2 units below the band, which leaves room
                                ' for the gray separator rule drawn at nextY.
                                posY = nextY + 2

                                If CByte(row(StringDecoder.GetString(-943704795))) = 1 Or CByte(row(StringDecoder.GetString(-943704769))) = 1 Or CByte(row(StringDecoder.GetString(-943715924))) = 1 Then
                                    ' The collection loaded for this row is handed back through
                                    ' DescargarSerieLotePedimento under the same three-flag test.
                                    _connection.DescargarSerieLotePedimento(lots)
                                End If

' Rows that overflowed arrive here directly and get no separator rule.
SkipLine:
                                If Not overflow Then DrawRuledLine(canvas, grayPen, layout.X, nextY, layout.X + layout.Ancho, nextY)
                            End If
                            ' This step sits outside the showRow test, so a hidden row also adds 2
                            ' units to nextY and moves the resume point past itself.
                            If Not overflow Then
                                nextY = nextY + 2
                                ' _blockOffset only advances after a row is completely drawn. A
                                ' row that overflowed, or whose note or lot text was cut, is
                                ' therefore returned again by the next page's query and resumed
                                ' through _noteTextOffset or _lotTextOffset.
                                _blockOffset = CLng(row(StringDecoder.GetString(-943717056)))
                            End If
                            ' Any overflow in the row, including from secondary cells, ends the
                            ' page only after the current row, with its resume point unchanged.
                            If overflow Then
                                result = 2
                                GoTo Res
                            End If
                            ' rowIndex advances only after a row is finished, so it stays aligned
                            ' with the row order the owner-group check uses.
                            rowIndex = rowIndex + 1
                        Next
                    End If
                Finally
                    ' The item table is disposed in the inner Finally, including when a GoTo Res
                    ' leaves the loop.
                    If items IsNot Nothing Then items.Dispose()
                End Try
            Else
                ' On pages after the items are finished, only one fixed text is drawn at absolute
                ' coordinates (100, 25), not relative to the layout, before the closing block.
                DrawTextCell(layout, StringDecoder.GetString(-943678330), 0, True, 100, 25, 100, lineHeight, canvas, False, False, False, 0, False)
            End If

            ' This line is reached only when the item list ended without a page break. Later calls
            ' therefore skip the header and items and go straight to the closing block.
            _headerPending = False
            If folioType = dcTipoFolio.Remision210 And objectType = dcTipoObjeto.CPContabilidadChequesUI218 Then
                footerLines = 2
                folioHeight = 0
                ' On the first page, while the folio section is still owed and folioMode is 1,
                ' DrawFolioSection is called with True and folioHeight before the closing block.
                ' In this mode folioHeight is not read afterwards.
                If _pageNumber = 0 And _bodyPending AndAlso folioMode = 1 Then
                    DrawFolioSection(folioType, layout, posY, canvas, imageData1, imageData2, imageData3, imageData4, True, folioHeight)
                End If
                ' Both halves of this test compare posY with the same threshold, which reserves 2
                ' + 2 plus 102 per footer line. With the layout bottom at 3000 and 2 lines, any
                ' posY above 2792 moves the closing block to the next page.
                If posY > layout.Alto + layout.Y - 2 - 2 - (lineHeight + 2) * footerLines AndAlso posY + 2 + 2 + (lineHeight + 2) * footerLines > layout.Y + layout.Alto Then
                    result = 2
                    GoTo Res
                End If
                DrawRuledLine(canvas, blackPen, layout.X, posY, layout.X + layout.Ancho, posY)
                posY = posY + 2
                ' The two label rows are drawn only while the footer is owed. The label column is
                ' moved 5 units left and widened by 5. The fixed full-width text under the rule
                ' uses a height of 100.
                If _footerPending Then
                    priceX = priceX - 5
                    priceWidth = priceWidth + 5
                    If Not DrawTextCell(layout, StringDecoder.GetString(-943706549), 1, True, priceX + 1, posY, priceWidth - 1, 100, canvas, False, False, False, 0, False) Then overflow = True
                    If Not DrawTextCell(layout, StringDecoder.GetString(-943704599), 1, False, amountX + 1, posY, amountWidth - 1, 100, canvas, False, False, False, 0, False) Then overflow = True
                    posY = posY + lineHeight + 2
                    If Not DrawTextCell(layout, StringDecoder.GetString(-943706520), 1, True, priceX + 1, posY, priceWidth - 1, 100, canvas, False, False, False, 0, False) Then overflow = True
                    cellHeight = 100
                    If Not DrawTextCell(layout, StringDecoder.GetString(-943704599), 1, False, amountX + 1, posY, amountWidth - 1, cellHeight, canvas, False, False, False, 0, False) Then overflow = True
                    posY = posY + cellHeight
                    DrawRuledLine(canvas, blackPen, layout.X, posY, layout.X + layout.Ancho, posY)
                    posY = posY + 2
                    DrawTextCell(layout, StringDecoder.GetString(-943678320), 0, False, layout.X, posY, layout.Ancho, cellHeight, canvas, False, False, False, 0, False)
                    posY = posY + cellHeight
                End If

                ' The payment grid splits the layout width into four equal columns. Example: a
                ' width of 2000 gives columns at X, X+500, X+1000 and X+1500.
                quarterWidth = layout.Ancho / 4.0

                paymentColumn2X = quarterWidth + layout.X
                paymentColumn3X = quarterWidth * 2 + layout.X
                paymentColumn4X = quarterWidth * 3 + layout.X

                ' Without paid documents in the complement, one payment block is built from a
                ' database row. With paid documents, one block is drawn for each, across pages if
                ' needed.
                If Not fiscalComplement.TienePagados Then
                    smallFont = layout.TamañoLetra - 2

                    paymentTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943678277) & CStr(documentId), True)

                    Try
                        ' The payment query must return at least one row; with none, Rows(0)
                        ' throws.
                        paymentRow = paymentTable.Rows(0)

                        paymentCurrency = String.Empty
                        documentCurrency = String.Empty
                        exchangeText = String.Empty
                        paymentRate = 0

                        ' A null currency column falls back to one fixed code for both the
                        ' document and the payment. Two null columns therefore compare equal, and
                        ' no exchange rate is appended.
                        If Not paymentRow.IsNull(StringDecoder.GetString(-943708521)) Then
                            documentCurrency = CStr(paymentRow(StringDecoder.GetString(-943708521)))
                        Else
                            documentCurrency = StringDecoder.GetString(-943708507)
                        End If
                        ' The complement's own exchange rate, when positive, is the one printed
                        ' next to a foreign payment currency, with 6 decimals.
                        If Not paymentRow.IsNull(StringDecoder.GetString(-943708481)) Then
                            paymentCurrency = CStr(paymentRow(StringDecoder.GetString(-943708481)))
                            If fiscalComplement.TipoCambioDR > 0D Then
                                exchangeText = AppGlobals.Functions.Formato(fiscalComplement.TipoCambioDR, tvTipoCampo.Importe, 6, True, False)
                            Else
                                exchangeText = AppGlobals.Functions.Formato(exchangeText, tvTipoCampo.Importe, 6, True, False)
                            End If
                        Else
                            paymentCurrency = StringDecoder.GetString(-943708507)
                        End If

                        paidAmount = CDec(paymentRow(StringDecoder.GetString(-943715327)))
                        ' A positive ImportePagado in the complement takes priority over the
                        ' amount column of the payment row.
                        If fiscalComplement.ImportePagado > 0D Then
                            paidAmount = fiscalComplement.ImportePagado
                        Else
                            paidAmount = CDec(paymentRow(StringDecoder.GetString(-943715327)))
                        End If
                        ' When the rate column is null, paymentRate stays 0. Any VersionPago other
                        ' than 1 then divides a Decimal by zero, which throws
                        ' DivideByZeroException.
                        If Not paymentRow.IsNull(StringDecoder.GetString(-943708591)) Then
                            paymentRate = CDec(paymentRow(StringDecoder.GetString(-943708591)))
                        End If

                        ' Each grid row pairs a bold label in one column with its value in the
                        ' next, using a font two points below the layout size. Rows advance by the
                        ' current cellHeight, which here still holds the last value assigned to
                        ' it.
                        DrawTextCell(layout, StringDecoder.GetString(-943677509), 0, True, layout.X, posY, quarterWidth, 100, canvas, False, False, False, smallFont, False)
                        DrawTextCell(layout, fiscalComplement.CFDIRelacionado, 0, False, paymentColumn2X, posY, quarterWidth, cellHeight, canvas, False, False, False, smallFont, False)
                        posY = posY + cellHeight
                        DrawTextCell(layout, StringDecoder.GetString(-943677492), 0, True, layout.X, posY, quarterWidth, 100, canvas, False, False, False, smallFont, False)
                        DrawTextCell(layout, fiscalComplement.Serie & fiscalComplement.Folio, 0, False, paymentColumn2X, posY, quarterWidth, cellHeight, canvas, False, False, False, smallFont, False)
                        DrawTextCell(layout, StringDecoder.GetString(-943677488), 0, True, paymentColumn3X, posY, quarterWidth, 100, canvas, False, False, False, smallFont, False)
                        currencyText = clsIdiomas.MostrarCatalogoFiscal(AppGlobals.Connection, StringDecoder.GetString(-943677445), paymentCurrency, String.Empty, True)
                        ' The exchange rate is appended only when the payment currency differs
                        ' from the document currency.
                        If paymentCurrency <> documentCurrency Then currencyText = currencyText & StringDecoder.GetString(-943687241) & exchangeText

                        DrawTextCell(layout, currencyText, 0, False, paymentColumn4X, posY, quarterWidth, cellHeight, canvas, False, False, False, smallFont, False)

                        posY = posY + cellHeight
                        DrawTextCell(layout, StringDecoder.GetString(-943677944), 0, True, layout.X, posY, quarterWidth, 100, canvas, False, False, False, smallFont, False)
                        DrawTextCell(layout, CStr(paymentRow(StringDecoder.GetString(-943714582))), 0, False, paymentColumn2X, posY, quarterWidth, cellHeight, canvas, False, False, False, smallFont, False)
                        DrawTextCell(layout, clsIdiomas.MostrarCatalogoFiscal(AppGlobals.Connection, StringDecoder.GetString(-943685713), fiscalComplement.MetodoPago, String.Empty, False), 0, True, paymentColumn3X, posY, quarterWidth, cellHeight, canvas, False, False, False, smallFont, False)
                        posY = posY + cellHeight
                        DrawTextCell(layout, StringDecoder.GetString(-943677933), 0, True, layout.X, posY, quarterWidth, 100, canvas, False, False, False, smallFont, False)
                        ' Payment version 1 prints the stored amounts as they are. Other versions
                        ' divide them by paymentRate; for example, a previous balance of 2000 at
                        ' rate 20 prints as 100.00.
                        If fiscalComplement.VersionPago = 1 Then
                            DrawTextCell(layout, AppGlobals.Functions.Formato(fiscalComplement.SaldoAnterior, tvTipoCampo.Importe, 2, True, False), 0, False, paymentColumn2X, posY, quarterWidth, cellHeight, canvas, False, False, False, smallFont, False)
                        Else
                            DrawTextCell(layout, AppGlobals.Functions.Formato(fiscalComplement.SaldoAnterior / paymentRate, tvTipoCampo.Importe, 2, True, False), 0, False, paymentColumn2X, posY, quarterWidth, cellHeight, canvas, False, False, False, smallFont, False)
                        End If
                        DrawTextCell(layout, StringDecoder.GetString(-943677890), 0, True, paymentColumn3X, posY, quarterWidth, 100, canvas, False, False, False, smallFont, False)
                        If fiscalComplement.VersionPago = 1 Then
                            DrawTextCell(layout, AppGlobals.Functions.Formato(paidAmount, tvTipoCampo.Importe, 2, True, False), 0, False, paymentColumn4X, posY, quarterWidth, cellHeight, canvas, False, False, False, smallFont, False)
                        Else
                            DrawTextCell(layout, AppGlobals.Functions.Formato(paidAmount / paymentRate, tvTipoCampo.Importe, 2, True, False), 0, False, paymentColumn4X, posY, quarterWidth, cellHeight, canvas, False, False, False, smallFont, False)
                        End If
                        posY = posY + cellHeight
                        DrawTextCell(layout, StringDecoder.GetString(-943677883), 0, True, layout.X, posY, quarterWidth, 100, canvas, False, False, False, smallFont, False)
                        If fiscalComplement.VersionPago = 1 Then
                            DrawTextCell(layout, AppGlobals.Functions.Formato(fiscalComplement.SaldoInsoluto, tvTipoCampo.Importe, 2, True, False), 0, False, paymentColumn2X, posY, quarterWidth, cellHeight, canvas, False, False, False, smallFont, False)
                        Else
                            DrawTextCell(layout, AppGlobals.Functions.Formato(fiscalComplement.SaldoInsoluto / paymentRate, tvTipoCampo.Importe, 2, True, False), 0, False, paymentColumn2X, posY, quarterWidth, cellHeight, canvas, False, False, False, smallFont, False)
                        End If
                        paymentRow = Nothing
                    Finally
                        If paymentTable IsNot Nothing Then paymentTable.Dispose()
                    End Try
                Else
                    baseCurrency = String.Empty
                    ' The base currency is read from a per-document query, falling back to the
                    ' same fixed code used above when no row is returned.
                    currencyTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943677856) & CStr(documentId), True)
                    Try
                        If currencyTable.Rows.Count > 0 Then
                            With currencyTable.Rows(0)
                                baseCurrency = CStr(.Item(StringDecoder.GetString(-943708521)))
                            End With
                        Else
                            baseCurrency = StringDecoder.GetString(-943708507)
                        End If
                    Finally
                        If currencyTable IsNot Nothing Then currencyTable.Dispose()
                    End Try
                    ' _blockOffset is read here as an index into CFDIPagados, so the loop resumes
                    ' at the first paid document not yet drawn.
                    For paymentIndex = CInt(_blockOffset) To fiscalComplement.CFDIPagados.Count - 1
                        paidDocument = fiscalComplement.CFDIPagados(paymentIndex)
                        ' Each paid document block reserves five cell heights plus 4 units. If that would pass the
                        ' bottom of the layout, the current index is saved for the next page.
                        If posY + 5 * cellHeight + 4 > layout.Alto + layout.Y Then
                            _blockOffset = paymentIndex
                            ' Clearing _footerPending before the break keeps the next page from
                            ' repeating the two label rows drawn above the grid, while the saved
                            ' index resumes the paid documents.
                            _footerPending = False
                            result = 2
                            GoTo Res
                        End If
                        DrawRuledLine(canvas, grayPen, layout.X, posY, layout.X + layout.Ancho, posY)
                        posY = posY + 2
                        paymentFont = layout.TamañoLetra - 2

                        DrawTextCell(layout, StringDecoder.GetString(-943677509), 0, True, layout.X, posY, quarterWidth, 100, canvas, False, False, False, paymentFont, False)
                        DrawTextCell(layout, paidDocument.IDDocumento, 0, False, paymentColumn2X, posY, quarterWidth, cellHeight, canvas, False, False, False, paymentFont, False)
                        posY = posY + cellHeight
                        DrawTextCell(layout, StringDecoder.GetString(-943677492), 0, True, layout.X, posY, quarterWidth, 100, canvas, False, False, False, paymentFont, False)
                        DrawTextCell(layout, paidDocument.Serie & paidDocument.Folio, 0, False, paymentColumn2X, posY, quarterWidth, cellHeight, canvas, False, False, False, paymentFont, False)
                        DrawTextCell(layout, StringDecoder.GetString(-943677488), 0, True, paymentColumn3X, posY, quarterWidth, 100, canvas, False, False, False, paymentFont, False)
                        paidCurrencyText = clsIdiomas.MostrarCatalogoFiscal(AppGlobals.Connection, StringDecoder.GetString(-943677445), paidDocument.MonedaDR, String.Empty, False)
                        ' Each paid document shows its exchange rate only when its currency
                        ' differs from the base currency.
                        If paidDocument.MonedaDR <> baseCurrency Then paidCurrencyText = paidCurrencyText & StringDecoder.GetString(-943687241) & AppGlobals.Functions.Formato(paidDocument.TipoCambioDR, tvTipoCampo.Importe, 6, True, False)
                        DrawTextCell(layout, paidCurrencyText, 0, False, paymentColumn4X, posY, quarterWidth, cellHeight, canvas, False, False, False, paymentFont, False)
                        posY = posY + cellHeight
                        DrawTextCell(layout, StringDecoder.GetString(-943677944), 0, True, layout.X, posY, quarterWidth, 100, canvas, False, False, False, paymentFont, False)
                        DrawTextCell(layout, CStr(paidDocument.NumParcialidad), 0, False, paymentColumn2X, posY, quarterWidth, cellHeight, canvas, False, False, False, paymentFont, False)
                        DrawTextCell(layout, clsIdiomas.MostrarCatalogoFiscal(AppGlobals.Connection, StringDecoder.GetString(-943685713), paidDocument.MetodoDePagoDR, String.Empty, False), 0, True, paymentColumn3X, posY, quarterWidth, cellHeight, canvas, False, False, False, paymentFont, False)
                        posY = posY + cellHeight
                        DrawTextCell(layout, StringDecoder.GetString(-943677933), 0, True, layout.X, posY, quarterWidth, 100, canvas, False, False, False, paymentFont, False)
                        ' For payment versions other than 1, each paid document's amounts are
                        ' divided by that document's own TipoCambioDR instead of a shared rate.
                        If fiscalComplement.VersionPago = 1 Then
                            DrawTextCell(layout, AppGlobals.Functions.Formato(paidDocument.ImpSaldoAnt, tvTipoCampo.Importe, 2, True, False), 0, False, paymentColumn2X, posY, quarterWidth, cellHeight, canvas, False, False, False, paymentFont, False)
                        Else
                            DrawTextCell(layout, AppGlobals.Functions.Formato(paidDocument.ImpSaldoAnt / paidDocument.TipoCambioDR, tvTipoCampo.Importe, 2, True, False), 0, False, paymentColumn2X, posY, quarterWidth, cellHeight, canvas, False, False, False, paymentFont, False)
                        End If
                        DrawTextCell(layout, StringDecoder.GetString(-943677890), 0, True, paymentColumn3X, posY, quarterWidth, 100, canvas, False, False, False, paymentFont, False)
                        If fiscalComplement.VersionPago = 1 Then
                            DrawTextCell(layout, AppGlobals.Functions.Formato(paidDocument.ImpPagado, tvTipoCampo.Importe, 2, True, False), 0, False, paymentColumn4X, posY, quarterWidth, cellHeight, canvas, False, False, False, paymentFont, False)
                        Else
                            DrawTextCell(layout, AppGlobals.Functions.Formato(paidDocument.ImpPagado / paidDocument.TipoCambioDR, tvTipoCampo.Importe, 2, True, False), 0, False, paymentColumn4X, posY, quarterWidth, cellHeight, canvas, False, False, False, paymentFont, False)
                        End If
                        posY = posY + cellHeight
                        DrawTextCell(layout, StringDecoder.GetString(-943677883), 0, True, layout.X, posY, quarterWidth, 100, canvas, False, False, False, paymentFont, False)
                        If fiscalComplement.VersionPago = 1 Then
                            DrawTextCell(layout, AppGlobals.Functions.Formato(paidDocument.ImpSaldoInsoluto, tvTipoCampo.Importe, 2, True, False), 0, False, paymentColumn2X, posY, quarterWidth, cellHeight, canvas, False, False, False, paymentFont, False)
                        Else
                            DrawTextCell(layout, AppGlobals.Functions.Formato(paidDocument.ImpSaldoInsoluto / paidDocument.TipoCambioDR, tvTipoCampo.Importe, 2, True, False), 0, False, paymentColumn2X, posY, quarterWidth, cellHeight, canvas, False, False, False, paymentFont, False)
                        End If
                        posY = posY + (cellHeight + 2)
                    Next
                    ' A black rule closes the grid after the last paid document; it is not drawn
                    ' on pages that break in the middle of the list.
                    DrawRuledLine(canvas, blackPen, layout.X, posY, layout.X + layout.Ancho, posY)
                    posY = posY + 2
                End If
                _footerPending = False
            ElseIf _footerPending Then
                ' Footer line count is subtotal plus total (2), one line for a discount, one
                ' line per document tax (two in detailed mode), and the retention and local tax
                ' lines. Example: a discount and 2 taxes give 5 lines, which
                ' reserve 5 × 102 + 4 = 514 units.
                totalLines = 2
                If discountText.Length > 0 Then totalLines = totalLines + 1
                totalLines = totalLines + documentTaxes.Impuestos.Count
                If _pendingFlags = 1 Then totalLines = totalLines + documentTaxes.Impuestos.Count
                If retention IsNot Nothing Then
                    totalLines = totalLines + 1
                    If _pendingFlags = 1 Then totalLines = totalLines + 1
                End If
                If localTaxes IsNot Nothing Then
                    For Each transferredTax In localTaxes.Impuestos
                        If transferredTax.TipoImpuesto = 1 Or transferredTax.TipoImpuesto = 2 Then totalLines = totalLines + 1
                    Next
                End If

                folioHeight = 0
                ' On the first page, this call gives folioHeight its value, and that height is
                ' used just below to leave room for the folio section under the footer.
                If _pageNumber = 0 And _bodyPending AndAlso folioMode = 1 Then
                    DrawFolioSection(folioType, layout, posY, canvas, imageData1, imageData2, imageData3, imageData4, True, folioHeight)
                End If
                ' The footer moves to the next page when it cannot fit below posY. Example: layout
                ' bottom 3000 and 5 lines reserve 514 units, so any posY above 2486 ends the page
                ' here.
                If posY > layout.Alto + layout.Y - 2 - 2 - (lineHeight + 2) * totalLines AndAlso posY + 2 + 2 + (lineHeight + 2) * totalLines > layout.Y + layout.Alto Then
                    result = 2
                    GoTo Res
                End If

                ' On the first page the footer is pushed down to sit at the bottom, above the
                ' folio section. With bottom 3000, 5 lines and folioHeight 300, the target is 3000
                ' − 8 − 510 − 300 = 2182. If posY is already below that, the footer drops to 2482
                ' instead, ignoring the folio height. Later pages draw the footer directly under
                ' the content.
                If _pageNumber = 0 Then
                    If posY < layout.Alto + layout.Y - 2 - 6 - (lineHeight + 2) * totalLines - folioHeight Then
                        posY = layout.Y + layout.Alto - 2 - 6 - (lineHeight + 2) * totalLines - folioHeight
                    ElseIf posY < layout.Alto + layout.Y - 2 - 6 - (lineHeight + 2) * totalLines Then
                        posY = layout.Y + layout.Alto - 2 - 6 - (lineHeight + 2) * totalLines
                    End If
                End If
                DrawRuledLine(canvas, blackPen, layout.X, posY, layout.X + layout.Ancho, posY)
                posY = posY + 2
                ' Only the listed subtypes get subtotal, amount in words, taxes and total. Other
                ' subtypes get just the opening rule before the footer flag is cleared.
                Select Case subType
                    Case dcSubTipoObjeto.Normal, dcSubTipoObjeto.Instalado, dcSubTipoObjeto.Devolucion, dcSubTipoObjeto.Cancelada, dcSubTipoObjeto.Reserva, dcSubTipoObjeto.DemosViables, dcSubTipoObjeto.DemosIncobrable
                        ' The label column is moved 5 units left and widened by 5, so labels can
                        ' run slightly into the description area.
                        priceX = priceX - 5
                        priceWidth = priceWidth + 5
                        If Not DrawTextCell(layout, StringDecoder.GetString(-943706549), 1, True, priceX + 1, posY, priceWidth - 1, 100, canvas, False, False, False, 0, False) Then overflow = True
                        If Not DrawTextCell(layout, subtotalText, 1, False, amountX + 1, posY, amountWidth - 1, 100, canvas, False, False, False, 0, False) Then overflow = True
                        If Not DrawTextCell(layout, StringDecoder.GetString(-943677699), 0, True, layout.X, posY, layout.Ancho - amountWidth - priceWidth, 200, canvas, False, False, False, 0, False) Then overflow = True
                        ' The total is spelled out in words from CDec(totalText), using the
                        ' currency's singular, plural and closing words. The two-line text block
                        ' starts one line below the subtotal, so totalText must be numeric.
                        If Not DrawTextCell(layout, AppGlobals.Functions.CantidadLetra(CDec(totalText), currency.Singular, currency.Plural, currency.Final), 0, False, layout.X, posY + lineHeight + 2, layout.Ancho - amountWidth - priceWidth, 200, canvas, False, False, False, 0, False) Then overflow = True
                        ' The discount line is drawn only when prices exclude tax. The line count
                        ' used for the fit test includes it whenever discountText is not empty.
                        If discountText.Length > 0 And Not pricesIncludeTax Then
                            posY = posY + lineHeight + 2
                            If Not DrawTextCell(layout, StringDecoder.GetString(-943679228), 1, True, priceX + 1, posY, priceWidth - 1, 100, canvas, False, False, False, 0, False) Then overflow = True
                            If Not DrawTextCell(layout, discountText, 1, False, amountX + 1, posY, amountWidth - 1, 100, canvas, False, False, False, 0, False) Then overflow = True
                        End If
                        ' Each document tax gets one line: a name and rate label with the tax
                        ' amount. In detailed mode it gets two lines instead: the catalog name
                        ' with the amount, then the rate with 4 decimals. This matches the doubled
                        ' count in totalLines.
                        For Each tax In documentTaxes.Impuestos
                            posY = posY + lineHeight + 2
                            If _pendingFlags = 1 Then
                                If Not DrawTextCell(layout, StringDecoder.GetString(-943679187) & clsIdiomas.MostrarCatalogoFiscal(AppGlobals.Connection, StringDecoder.GetString(-943680968), tax.Codigo, String.Empty, True), 1, True, priceX + 1, posY, priceWidth - 1, 100, canvas, False, False, False, 0, False) Then overflow = True
                                If Not DrawTextCell(layout, AppGlobals.Functions.Formato(tax.Valor(company.DecimalImportesVenta), tvTipoCampo.Importe, company.DecimalImportesVenta, True, False), 1, False, amountX + 1, posY, amountWidth - 1, 100, canvas, False, False, False, 0, False) Then overflow = True
                                posY = posY + lineHeight + 2
                                If Not DrawTextCell(layout, StringDecoder.GetString(-943679171), 1, True, priceX + 1, posY, priceWidth - 1, 100, canvas, False, False, False, 0, False) Then overflow = True
                                If Not DrawTextCell(layout, AppGlobals.Functions.Formato(tax.Porcentaje(2, True), tvTipoCampo.Importe, 4, True, False) & StringDecoder.GetString(-943679823), 1, False, amountX + 1, posY, amountWidth - 1, 100, canvas, False, False, False, 0, False) Then overflow = True
                            Else
                                If Not DrawTextCell(layout, tax.Nombre & StringDecoder.GetString(-943718069) & tax.Porcentaje(2, True) & StringDecoder.GetString(-943679823), 1, True, priceX + 1, posY, priceWidth - 1, 100, canvas, False, False, False, 0, False) Then overflow = True
                                If Not DrawTextCell(layout, AppGlobals.Functions.Formato(tax.Valor(company.DecimalImportesVenta), tvTipoCampo.Importe, company.DecimalImportesVenta, True, False), 1, False, amountX + 1, posY, amountWidth - 1, 100, canvas, False, False, False, 0, False) Then overflow = True
                            End If
                        Next

                        ' The retention total is the sum of RetencionIVA over all retention items.
                        ' In detailed mode a second line shows a fixed 6 rate, matching the extra
                        ' line counted for it.
                        If retention IsNot Nothing Then
                            retentionTotal = 0D
                            For Each retentionEntry In retention.Partidas
                                retentionTotal = retentionTotal + retentionEntry.RetencionIVA
                            Next
                            posY = posY + lineHeight + 2
                            If _pendingFlags = 1 Then
                                If Not DrawTextCell(layout, StringDecoder.GetString(-943679167), 1, True, priceX + 1, posY, priceWidth - 1, 100, canvas, False, False, False, 0, False) Then overflow = True
                                If Not DrawTextCell(layout, AppGlobals.Functions.Formato(retentionTotal, tvTipoCampo.Importe, company.DecimalImportesVenta, True, False), 1, False, amountX + 1, posY, amountWidth - 1, 100, canvas, False, False, False, 0, False) Then overflow = True
                                posY = posY + lineHeight + 2
                                If Not DrawTextCell(layout, StringDecoder.GetString(-943679147), 1, True, priceX + 1, posY, priceWidth - 1, 100, canvas, False, False, False, 0, False) Then overflow = True
                                If Not DrawTextCell(layout, AppGlobals.Functions.Formato(6, tvTipoCampo.Importe, 4, True, False) & StringDecoder.GetString(-943679823), 1, False, amountX + 1, posY, amountWidth - 1, 100, canvas, False, False, False, 0, False) Then overflow = True
                            Else
                                If Not DrawTextCell(layout, StringDecoder.GetString(-943679112), 1, True, priceX + 1, posY, priceWidth - 1, 100, canvas, False, False, False, 0, False) Then overflow = True
                                If Not DrawTextCell(layout, AppGlobals.Functions.Formato(retentionTotal, tvTipoCampo.Importe, company.DecimalImportesVenta, True, False), 1, False, amountX + 1, posY, amountWidth - 1, 100, canvas, False, False, False, 0, False) Then overflow = True
                            End If
                        End If

                        ' Local taxes are printed as two groups: transferred taxes (type 1) first,
                        ' then withheld taxes (type 2). Each line uses font size 9 and moves the
                        ' label 150 units further left. Only transferred amounts carry a prefix.
                        If localTaxes IsNot Nothing Then
                            For Each transferredTax In localTaxes.Impuestos
                                If transferredTax.TipoImpuesto = 1 Then
                                    posY = posY + lineHeight + 2
                                    If Not DrawTextCell(layout, StringDecoder.GetString(-943679103) & transferredTax.Nombre & StringDecoder.GetString(-943718069) & Format(transferredTax.Tasa, StringDecoder.GetString(-943710070)) & StringDecoder.GetString(-943679823), 1, True, priceX + 1 - 150, posY, priceWidth - 1 + 150, 100, canvas, False, False, False, 9, False) Then overflow = True
                                    If Not DrawTextCell(layout, StringDecoder.GetString(-943679063) & Format(transferredTax.Importe, StringDecoder.GetString(-943710070)), 1, False, amountX + 1, posY, amountWidth - 1, 100, canvas, False, False, False, 9, False) Then overflow = True
                                End If
                            Next

                            For Each withheldTax In localTaxes.Impuestos
                                If withheldTax.TipoImpuesto = 2 Then
                                    posY = posY + lineHeight + 2
                                    If Not DrawTextCell(layout, StringDecoder.GetString(-943679072) & withheldTax.Nombre & StringDecoder.GetString(-943718069) & Format(withheldTax.Tasa, StringDecoder.GetString(-943710070)) & StringDecoder.GetString(-943679823), 1, True, priceX + 1 - 150, posY, priceWidth - 1 + 150, 100, canvas, False, False, False, 9, False) Then overflow = True
                                    If Not DrawTextCell(layout, Format(withheldTax.Importe, StringDecoder.GetString(-943710070)), 1, False, amountX + 1, posY, amountWidth - 1, 100, canvas, False, False, False, 9, False) Then overflow = True
                                End If
                            Next
                        End If

                        posY = posY + lineHeight + 2

                        ' The total line uses the caller's totalText as given. The closing rule is
                        ' drawn 100 units below it.
                        If Not DrawTextCell(layout, StringDecoder.GetString(-943706520), 1, True, priceX + 1, posY, priceWidth - 1, 100, canvas, False, False, False, 0, False) Then overflow = True
                        cellHeight = 100
                        If Not DrawTextCell(layout, totalText, 1, False, amountX + 1, posY, amountWidth - 1, cellHeight, canvas, False, False, False, 0, False) Then overflow = True
                        posY = posY + cellHeight
                        DrawRuledLine(canvas, blackPen, layout.X, posY, layout.X + layout.Ancho, posY)
                        posY = posY + 2
                End Select
                ' The footer flag is cleared whether or not any DrawTextCell in the footer
                ' reported overflow, so the footer is never redrawn.
                _footerPending = False
            End If
            If _bodyPending Then
                ' The folio section is drawn in its final form only when folioMode is 1. If it
                ' does not fit, _bodyPending stays set, the page ends, and the next call tries
                ' again. _bodyPending is cleared even when folioMode is not 1.
                If folioMode = 1 Then
                    If Not DrawFolioSection(folioType, layout, posY, canvas, imageData1, imageData2, imageData3, imageData4, False, 0) Then
                        result = 2
                        GoTo Res
                    End If
                End If
                _bodyPending = False
            End If

        Finally
            ' The tax list and pens created at the start are released here on every exit path,
            ' including each jump to Res.
            documentTaxes.Dispose()
            blackPen.Dispose()
            grayPen.Dispose()
        End Try

        ' Reaching this line means every section finished on this page, so 1 tells the caller to
        ' stop requesting pages.
        Return 1
Res:
        Return result
    End Function

End Class
