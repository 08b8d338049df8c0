' Fills the records grid of this control with the record ids returned by one query, which is built
' from the control's current state. LoadRecords reads the checked status radio button and builds
' status, date, folio and ordering fragments. It then picks a query shape from the object type and
' the document type, runs the query through AppGlobals.Connection, and stores each row's id in the
' Tag of that grid row's first cell. For receivable and payable documents it also runs three
' totals queries and shows the results in labels. The grid's Tag remembers the last filter other
' than Clientes between calls, so a client search with empty text falls back to that filter.
Imports DrataLor
Imports DrataLor.Estructuras
Imports DrataLor.Funciones
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports System.Text

Partial Public NotInheritable Class ColumnSetupControl
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' A filterKind of 0 keeps the filter from the previous call. referenceText is read only for
    ''' the DocumentoReferencia filter, where its Length is taken, so it must not be Nothing in that
    ''' case. The method returns early, without querying, when a client search has no text and no
    ''' earlier filter is remembered.
    ''' </summary>
    Public Sub LoadRecords(ByVal filterKind As grTipoFiltro, ByVal referenceText As String)
        Dim ctrl As Control
        Dim selectedOption As Integer
        Dim sortOrder As Byte

        If filterKind > 0 Then _filterKind = filterKind

        ' The grid's Tag keeps the last filter other than Clientes. The Clientes branch below
        ' reads it back when the search box is empty, so a client search never overwrites the
        ' remembered filter.
        If Me._filterKind <> grTipoFiltro.Clientes Then GetRecordsGrid().Tag = Me._filterKind
        ' Only the checked radio button counts, and its Tag holds the option number used by the
        ' status switch below. If no button is checked, selectedOption stays 0 and no status
        ' fragment is added.
        For Each ctrl In GetStatusPanel().Controls
            If TypeOf ctrl Is RadioButton Then
                If CType(ctrl, RadioButton).Checked Then
                    selectedOption = CInt(ctrl.Tag)
                    Select Case Me._objectType
                        Case dcTipoObjeto.Partida, dcTipoObjeto.PartidaAuxiliar
                            ' For Partida and PartidaAuxiliar objects, the chosen option is stored
                            ' under a key built from a decoded prefix, Nombre and the object type,
                            ' so each object type keeps its own selection.
                            AppGlobals.WriteKeyValue(StringDecoder.GetString(-943587267) & Me.Nombre & Me._objectType, CInt(ctrl.Tag))
                    End Select
                End If
            End If
        Next

        Dim query As String
        Dim typeCondition As String
        Dim modelCondition As String
        ' dateCondition and folioCondition both start as the same decoded fragment, and that
        ' fragment reaches the query whenever the filter below does not replace them.
        Dim dateCondition As String = StringDecoder.GetString(-943718069)
        Dim folioCondition As String
        folioCondition = StringDecoder.GetString(-943718069)
        query = String.Empty
        ' clientJoin stays empty unless a contact search of more than two characters sets it.
        Dim clientJoin As String = String.Empty

        Dim table As DataTable
        Dim tailClause As String = String.Empty
        Dim statusCondition As String
        Dim orderClause As String

        ' statusCondition starts as a fixed decoded fragment. The comparison after the query is
        ' assembled uses this starting value to tell whether any option fragment was appended.
        statusCondition = StringDecoder.GetString(-943583864)
        orderClause = StringDecoder.GetString(-943480120)

        ' Status options are applied only while _isDirty is set. Options 2 to 9 each append one
        ' fragment, and options 4 and 5 share a fragment that differs only in the appended 1 or 0.
        If _isDirty Then
            Select Case selectedOption
                Case 2
                    statusCondition += StringDecoder.GetString(-943480108)
                Case 3
                    statusCondition += StringDecoder.GetString(-943480092)
                Case 4
                    statusCondition += StringDecoder.GetString(-943480076) & CByte(1)
                Case 5
                    statusCondition += StringDecoder.GetString(-943480076) & CByte(0)
                Case 6
                    statusCondition += StringDecoder.GetString(-943477499) & CByte(1)
                Case 7
                    statusCondition += StringDecoder.GetString(-943477469) & CByte(1)
                Case 8
                    statusCondition += StringDecoder.GetString(-943477439) & CByte(1)
                Case 9
                    statusCondition += StringDecoder.GetString(-943477393) & CByte(1)
            End Select

            ' For Remision documents, options 2 and 3 append a second fragment after the first
            ' one, so option 3 for example adds two pieces.
            If Me._documentType = dcTipoObjeto.Remision Then
                Select Case selectedOption
                    Case 2
                        statusCondition += StringDecoder.GetString(-943477380)
                    Case 3
                        statusCondition += StringDecoder.GetString(-943477376)
                End Select
            End If
        End If

        Call HideNamedControls(True)

        ' The Do loop works as a block that is left by Exit Do. It repeats only when a client
        ' search has empty text and the grid's Tag holds another filter: _filterKind is then
        ' replaced by that filter and the Select runs again under it.
        Do
            Select Case Me._filterKind
                Case grTipoFiltro.Clientes

                    ' The client search text is computed even when the search box is empty, but it
                    ' is used only in the contact branch below.
                    Dim clientText As String = AppGlobals.Functions.CadenaBuscarCliente(Me.GetSearchBox().CadenaOriginal, True, False, False, StringDecoder.GetString(-943475222))
                    If GetSearchBox().CadenaOriginal.Length = 0 Then 'Sin cadena principal
                        ' With no remembered filter (Tag is Nothing or Clientes) there is nothing
                        ' to reload. Layout is resumed and the method returns before any query,
                        ' leaving the grid rows and the cursor as they were.
                        If GetRecordsGrid().Tag Is Nothing OrElse CByte(GetRecordsGrid().Tag) = grTipoFiltro.Clientes Then
                            GetRecordsGrid().ResumeLayout()
                            Exit Sub
                        End If
                        Me._filterKind = CByte(GetRecordsGrid().Tag)
                    Else 'Con cadena principal
                        Dim serie As String = String.Empty
                        Dim folio As Long = 0
                        ' SerieFolio splits the upper-cased search text into a series and a
                        ' numeric folio through its ByRef arguments. Both start as empty and 0.
                        AppGlobals.Functions.SerieFolio(GetSearchBox().CadenaOriginal.ToUpper, serie, folio)
                        ' Pedido documents match by folio alone. Every other document type also
                        ' matches the series, which is passed through EscapeSqlText because it
                        ' comes from the search box.
                        Select Case Me._documentType
                            Case dcTipoObjeto.Pedido
                                folioCondition = String.Concat(StringDecoder.GetString(-943475227), folio, StringDecoder.GetString(-943695351))
                            Case Else
                                folioCondition = String.Concat(StringDecoder.GetString(-943473134), EscapeSqlText(serie), StringDecoder.GetString(-943677003), folio, StringDecoder.GetString(-943695351))
                        End Select

                        ' For contacts, search text longer than two characters also turns on the
                        ' client join. When the client search text is not empty, it is added to
                        ' the folio condition through a connector fragment.
                        If Me._objectType = dcTipoObjeto.Contacto And GetSearchBox().CadenaOriginal.Length > 2 Then
                            clientJoin = StringDecoder.GetString(-943475211)
                            If clientText.Length > 0 Then
                                folioCondition = String.Concat(folioCondition, StringDecoder.GetString(-943573812), clientText)
                            End If
                        End If

                        ' The folio condition is wrapped in an opening fragment and a closing
                        ' fragment, and the tail and order clauses are replaced, so a text search
                        ' gets its own ordering.
                        folioCondition = String.Concat(StringDecoder.GetString(-943624331), folioCondition, StringDecoder.GetString(-943695351))
                        tailClause = StringDecoder.GetString(-943477302)
                        orderClause = StringDecoder.GetString(-943477356)
                        Exit Do
                    End If
                Case grTipoFiltro.FechaSolicitud
                    ' The date range comes from the date selector's start and end dates, each
                    ' formatted by FechaMySQL. The search box is cleared because this filter does
                    ' not use its text.
                    dateCondition = String.Concat(StringDecoder.GetString(-943477283), AppGlobals.Functions.FechaMySQL(Me.GetDateSelector().FechaIni, True), StringDecoder.GetString(-943477280), AppGlobals.Functions.FechaMySQL(Me.GetDateSelector().FechaFin, True), StringDecoder.GetString(-943718069))
                    GetSearchBox().Borrar(String.Empty)
                    Exit Do
                ' With no filter, only the search box is cleared, and every condition keeps its
                ' starting value.
                Case grTipoFiltro.SinFiltro
                    GetSearchBox().Borrar(String.Empty)
                    Exit Do
                ' The object-state filter uses the same order clause as a client text search,
                ' together with its own tail clause.
                Case grTipoFiltro.EstadoObjeto
                    tailClause = StringDecoder.GetString(-943475238)
                    orderClause = StringDecoder.GetString(-943477356)
                    Exit Do
                Case grTipoFiltro.DocumentoReferencia
                    ' A non-empty referenceText replaces the stored text, while an empty one
                    ' reuses the text from the previous call. The stored text becomes the whole
                    ' query as it is.
                    If referenceText.Length > 0 Then Me._currentText = referenceText
                    query = Me._currentText
                    Exit Do
                Case Else
                    Exit Do
            End Select
        Loop

        ' This block is skipped for DocumentoReferencia. In that case the stored query runs
        ' unchanged, the grid rows are not cleared first, and sortOrder stays 0, which fills the
        ' rows in table order.
        If Me._filterKind <> grTipoFiltro.DocumentoReferencia Then

            ' The query shape depends first on the object type and then on the document type. If
            ' no case matches, query stays empty and only the status, order and tail fragments are
            ' appended to it.
            Select Case Me._objectType
                Case dcTipoObjeto.Contacto
                    Select Case Me._documentType
                        Case dcTipoObjeto.FacturaGlobal, dcTipoObjeto.Factura
                            ' Each list of type codes is joined with the same separator fragment.
                            ' An invoice lookup therefore also returns global invoices, credit
                            ' notes and payment complements.
                            query = StringDecoder.GetString(-943477257) & clientJoin & StringDecoder.GetString(-943475459) & Me._contextId &
                                StringDecoder.GetString(-943602685) & dcTipoObjeto.Factura & StringDecoder.GetString(-943717017) & dcTipoObjeto.FacturaGlobal &
                                StringDecoder.GetString(-943717017) & dcTipoObjeto.NotaCredito & StringDecoder.GetString(-943717017) & dcTipoObjeto.ComplementoPago &
                                StringDecoder.GetString(-943584243) & dateCondition & folioCondition
                        Case dcTipoObjeto.FacturaProveedor
                            query = StringDecoder.GetString(-943477257) & clientJoin & StringDecoder.GetString(-943475459) & Me._contextId &
                                StringDecoder.GetString(-943602685) & dcTipoObjeto.FacturaProveedor & StringDecoder.GetString(-943717017) & dcTipoObjeto.NotaCreditoProveedor &
                                StringDecoder.GetString(-943584243) & dateCondition & folioCondition
                        ' These document types filter by _documentType alone instead of a list of
                        ' related codes.
                        Case dcTipoObjeto.Pedido, dcTipoObjeto.Remision, dcTipoObjeto.NotaVenta, dcTipoObjeto.OrdenCompra, dcTipoObjeto.SolicitudCompra,
                             dcTipoObjeto.Cotizacion, dcTipoObjeto.Devolucion, dcTipoObjeto.Consignacion, dcTipoObjeto.Apartado
                            query = StringDecoder.GetString(-943477257) & clientJoin & StringDecoder.GetString(-943475459) & Me._contextId &
                                StringDecoder.GetString(-943709555) & Me._documentType & dateCondition & folioCondition
                        Case dcTipoObjeto.ReciboPago, dcTipoObjeto.ReciboGasto
                            query = StringDecoder.GetString(-943477257) & clientJoin & StringDecoder.GetString(-943475459) & Me._contextId &
                                StringDecoder.GetString(-943602685) & dcTipoObjeto.ReciboPago & StringDecoder.GetString(-943717017) & dcTipoObjeto.ReciboGasto &
                                StringDecoder.GetString(-943717017) & dcTipoObjeto.Remision &
                                StringDecoder.GetString(-943584243) & dateCondition & folioCondition
                        Case dcTipoObjeto.PagoProveedor, dcTipoObjeto.EntradaAlmacen
                            query = StringDecoder.GetString(-943477257) & clientJoin & StringDecoder.GetString(-943475459) & Me._contextId &
                                StringDecoder.GetString(-943602685) & dcTipoObjeto.PagoProveedor & StringDecoder.GetString(-943717017) & dcTipoObjeto.EntradaAlmacen &
                                StringDecoder.GetString(-943717017) & dcTipoObjeto.OrdenCompra &
                                StringDecoder.GetString(-943515954) & dateCondition & folioCondition
                        Case dcTipoObjeto.CuentaPorCobrar, dcTipoObjeto.NotaCredito
                            query = StringDecoder.GetString(-943477257) & clientJoin & StringDecoder.GetString(-943475459) & Me._contextId &
                                StringDecoder.GetString(-943602685) & dcTipoObjeto.CuentaPorCobrar & StringDecoder.GetString(-943717017) & dcTipoObjeto.NotaCredito &
                                StringDecoder.GetString(-943717017) & dcTipoObjeto.Factura & StringDecoder.GetString(-943717017) & dcTipoObjeto.ComplementoPago &
                                StringDecoder.GetString(-943584243) & dateCondition & folioCondition
                        Case dcTipoObjeto.CuentaPorPagar, dcTipoObjeto.NotaCreditoProveedor
                            query = StringDecoder.GetString(-943477257) & clientJoin & StringDecoder.GetString(-943475459) & Me._contextId &
                                StringDecoder.GetString(-943602685) & dcTipoObjeto.CuentaPorPagar & StringDecoder.GetString(-943717017) & dcTipoObjeto.NotaCreditoProveedor &
                                StringDecoder.GetString(-943717017) & dcTipoObjeto.FacturaProveedor &
                                StringDecoder.GetString(-943584243) & dateCondition & folioCondition
                        Case dcTipoObjeto.PolizaDiario, dcTipoObjeto.PolizaEgreso, dcTipoObjeto.PolizaIngreso
                            query = StringDecoder.GetString(-943477257) & clientJoin & StringDecoder.GetString(-943475459) & Me._contextId &
                                StringDecoder.GetString(-943709555) & Me._documentType & dateCondition & folioCondition
                    End Select

                ' For line items, typeCondition limits the parent document types. For a document
                ' type with no case it stays empty, so no type limit is added.
                Case dcTipoObjeto.Partida, dcTipoObjeto.PartidaAuxiliar, dcTipoObjeto.EventoAuxiliar
                    typeCondition = String.Empty
                    Select Case Me._documentType
                        Case dcTipoObjeto.Factura, dcTipoObjeto.FacturaGlobal
                            typeCondition = StringDecoder.GetString(-943477629) & dcTipoObjeto.Factura & StringDecoder.GetString(-943717017) & dcTipoObjeto.FacturaGlobal &
                                StringDecoder.GetString(-943717017) & dcTipoObjeto.NotaCredito & StringDecoder.GetString(-943717017) & dcTipoObjeto.ComplementoPago &
                                StringDecoder.GetString(-943695351)
                        Case dcTipoObjeto.Pedido, dcTipoObjeto.Cotizacion, dcTipoObjeto.Apartado, dcTipoObjeto.NotaVenta, dcTipoObjeto.Remision
                            typeCondition = String.Concat(StringDecoder.GetString(-943477614), Me._documentType)
                        Case dcTipoObjeto.Devolucion
                            typeCondition = String.Concat(StringDecoder.GetString(-943477614), dcTipoObjeto.Devolucion)
                        Case dcTipoObjeto.Consignacion
                            typeCondition = String.Concat(StringDecoder.GetString(-943477614), dcTipoObjeto.Consignacion)
                        Case dcTipoObjeto.CuentaPorCobrar
                            typeCondition = StringDecoder.GetString(-943477629) & dcTipoObjeto.NotaCredito & StringDecoder.GetString(-943717017) & dcTipoObjeto.CuentaPorCobrar &
                                StringDecoder.GetString(-943717017) & dcTipoObjeto.ReciboGasto & StringDecoder.GetString(-943717017) & dcTipoObjeto.ReciboPago &
                                StringDecoder.GetString(-943717017) & dcTipoObjeto.Remision & StringDecoder.GetString(-943717017) & dcTipoObjeto.Factura &
                                StringDecoder.GetString(-943717017) & dcTipoObjeto.NotaCargo & StringDecoder.GetString(-943717017) & dcTipoObjeto.Anticipo &
                                StringDecoder.GetString(-943717017) & dcTipoObjeto.ComplementoPago & StringDecoder.GetString(-943695351)
                        Case dcTipoObjeto.OrdenCompra, dcTipoObjeto.SolicitudCompra
                            typeCondition = String.Concat(StringDecoder.GetString(-943477614), Me._documentType)
                        Case dcTipoObjeto.FacturaProveedor
                            typeCondition = StringDecoder.GetString(-943477629) & dcTipoObjeto.FacturaProveedor & StringDecoder.GetString(-943717017) & dcTipoObjeto.NotaCreditoProveedor &
                                StringDecoder.GetString(-943695351)
                        Case dcTipoObjeto.Recepcion
                            typeCondition = StringDecoder.GetString(-943477597) & dcTipoObjeto.OrdenCompra & StringDecoder.GetString(-943717017) & dcTipoObjeto.EntradaAlmacen &
                                StringDecoder.GetString(-943695351)
                        Case dcTipoObjeto.CuentaPorPagar
                            typeCondition = StringDecoder.GetString(-943477629) & dcTipoObjeto.NotaCreditoProveedor & StringDecoder.GetString(-943717017) & dcTipoObjeto.CuentaPorPagar &
                                StringDecoder.GetString(-943717017) & dcTipoObjeto.EntradaAlmacen & StringDecoder.GetString(-943717017) & dcTipoObjeto.PagoProveedor &
                                StringDecoder.GetString(-943717017) & dcTipoObjeto.OrdenCompra & StringDecoder.GetString(-943717017) & dcTipoObjeto.FacturaProveedor &
                                StringDecoder.GetString(-943717017) & dcTipoObjeto.NotaCargoProveedor & StringDecoder.GetString(-943717017) & dcTipoObjeto.AnticipoProveedor &
                                StringDecoder.GetString(-943695351)
                    End Select

                    Select Case Me._objectType
                        Case dcTipoObjeto.EventoAuxiliar
                            ' For auxiliary events, the workflow line built from _filterId
                            ' supplies its index, which is appended with its own fragment. The
                            ' object is disposed as soon as the value has been read.
                            Dim flowLine As New clsLineaFlujoTrabajo(Me._filterId, AppGlobals.Connection)
                            typeCondition = String.Concat(typeCondition, StringDecoder.GetString(-943477581), flowLine.IndiceLineaFlujoTrabajo)
                            flowLine.Dispose()
                            flowLine = Nothing
                    End Select

                    ' The line-item query combines _documentNumber, _filterType, the type and date
                    ' conditions, _contextId and the folio condition, in that order.
                    query = StringDecoder.GetString(-943477561) & Me._documentNumber & StringDecoder.GetString(-943600355) & Me._filterType &
                        StringDecoder.GetString(-943619118) & typeCondition & dateCondition & StringDecoder.GetString(-943626991) & Me._contextId &
                        StringDecoder.GetString(-943718069) & folioCondition

                'Descarga de Materia Prima
                'Orden de Servicio
                Case dcTipoObjeto.DescargaMateriaPrima, dcTipoObjeto.OrdenServicio

                    ' modelCondition gets a type filter only for the six document types listed.
                    ' Every other type leaves it empty before the model index is added.
                    modelCondition = String.Empty
                    Select Case Me._documentType

                        Case dcTipoObjeto.Cotizacion, dcTipoObjeto.Pedido, dcTipoObjeto.Remision, dcTipoObjeto.Devolucion, dcTipoObjeto.Apartado, dcTipoObjeto.Consignacion
                            modelCondition = String.Concat(StringDecoder.GetString(-943477614), Me._documentType)

                    End Select

                    Select Case Me._objectType

                        Case dcTipoObjeto.DescargaMateriaPrima 'Si se agregaron descarga de materia prima
                            Dim unloadLine As New clsLineaFlujoTrabajo(Me._filterId, AppGlobals.Connection)
                            ' Raw-material unloads append the workflow line's model document index
                            ' with no closing fragment, while service orders add a closing
                            ' fragment after it.
                            modelCondition = String.Concat(modelCondition, StringDecoder.GetString(-943476896), unloadLine.IndiceDocumentoModelo)
                            unloadLine.Dispose()
                            unloadLine = Nothing
                        Case dcTipoObjeto.OrdenServicio 'Si se agregaron ordenes de servicio
                            Dim serviceLine As New clsLineaFlujoTrabajo(Me._filterId, AppGlobals.Connection)
                            modelCondition = String.Concat(modelCondition, StringDecoder.GetString(-943476876), serviceLine.IndiceDocumentoModelo, StringDecoder.GetString(-943695351))
                            serviceLine.Dispose()
                            serviceLine = Nothing
                    End Select

                    query = String.Concat(StringDecoder.GetString(-943476811), modelCondition, dateCondition, StringDecoder.GetString(-943718069), folioCondition)

                Case dcTipoObjeto.Existencia
                    ' Stock lookups ignore the date, folio and client fragments and always use the
                    ' Pedido type code together with _documentNumber.
                    query = StringDecoder.GetString(-943477178) & dcTipoObjeto.Pedido & StringDecoder.GetString(-943478486) & Me._documentNumber & StringDecoder.GetString(-943478480)
                Case dcTipoObjeto.CuentaPorCobrar, dcTipoObjeto.ComplementoPago
                    ' When the object itself is a receivable or a payment complement, the query
                    ' filters by _flowIndex and _documentType only.
                    query = String.Concat(StringDecoder.GetString(-943478457), Me._flowIndex, StringDecoder.GetString(-943709555), Me._documentType)

            End Select

            Select Case Me._documentType
                Case dcTipoObjeto.OrdenCompra
                    ' For purchase orders, one fragment of the order clause is swapped for
                    ' another.
                    orderClause = orderClause.Replace(StringDecoder.GetString(-943478304), StringDecoder.GetString(-943478276))
            End Select
            ' For every filter that reaches this point, one fragment of the status condition is
            ' replaced by another.
            statusCondition = statusCondition.Replace(StringDecoder.GetString(-943584167), StringDecoder.GetString(-943584149))

            ' If no option fragment was appended and the replacement left the value unchanged, the
            ' bare starting fragment is dropped, so the query gets no status fragment at all.
            If statusCondition = StringDecoder.GetString(-943583864) Then statusCondition = String.Empty
            ' The final query is the base query, then the status fragment, a separator, the order
            ' clause, a separator and the tail clause.
            query = query & statusCondition & StringDecoder.GetString(-943718069) & orderClause & StringDecoder.GetString(-943718069) & tailClause

            GetRecordsGrid().Rows.Clear()

            ' sortOrder 2 fills the grid in reverse table order, and the state and client filters
            ' use 1 for table order. By this point an empty client search has already been swapped
            ' for the remembered filter, so Clientes here always means a text search.
            sortOrder = 2

            Select Case Me._filterKind
                Case grTipoFiltro.EstadoObjeto, grTipoFiltro.Clientes
                    sortOrder = 1
            End Select
        End If

        ' The form cursor is switched with True before the query and back with False afterwards,
        ' on both the success path and the error path.
        Call AppGlobals.SetFormCursor(Me.FindForm(), True)

        Try
            table = AppGlobals.Connection.Consultar(query, True)

            ' The title label shows the number of rows, formatted as a number with no decimals.
            GetTitleLabel().Text = AppGlobals.Functions.Formato(table.Rows.Count, tvTipoCampo.tvNumerico, 0, True, False)
            ' RowCount is set to the table size first, so every grid row index used below exists.
            ' Each row's first cell gets the record id in its Tag, read as a Long from a decoded
            ' column name.
            GetRecordsGrid().RowCount = table.Rows.Count
            Select Case sortOrder
                Case 2
                    ' In a reverse fill the first table row goes to the last grid row. With ids
                    ' 10, 11 and 12 in table order, grid rows 0, 1 and 2 get 12, 11 and 10.
                    Dim rowIndex As Integer = table.Rows.Count - 1

                    For Each dataRow As DataRow In table.Rows
                        GetRecordsGrid().Rows(rowIndex).Cells(0).Tag = CLng(dataRow.Item(StringDecoder.GetString(-943717056)))
                        rowIndex -= 1
                    Next
                Case Else

                    Dim rowIndex As Integer = 0

                    For Each dataRow As DataRow In table.Rows
                        GetRecordsGrid().Rows(rowIndex).Cells(0).Tag = CLng(dataRow.Item(StringDecoder.GetString(-943717056)))
                        rowIndex += 1
                    Next

            End Select
        Catch
            ' On failure the cursor is restored and the refresh timer restarted, then the
            ' exception is rethrown to the caller.
            Call AppGlobals.SetFormCursor(Me.FindForm(), False)
            GetRefreshTimer().Start()
            Throw
        Finally
            ' table is still Nothing if Consultar threw, which is why it is checked before
            ' Dispose.
            If Not table Is Nothing Then table.Dispose()
        End Try

        Call AppGlobals.SetFormCursor(Me.FindForm(), False)

        ' Receivable and payable documents also show three totals. Each totals query reads its
        ' column from the first row, so it needs at least one row, and a NULL total leaves the
        ' value at 0.
        Select Case Me._documentType
            Case dcTipoObjeto.CuentaPorCobrar, dcTipoObjeto.CuentaPorPagar
                Dim totalRow As DataRow
                Dim thirdTotal As Decimal = 0@
                Dim firstTotal As Decimal = 0@
                Dim secondTotal As Decimal = 0@

                ' The first two queries share every fragment except the last, so they differ only
                ' in that final condition. The third query uses its own fragments with the same
                ' three values.
                Dim firstTable As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943478783) & Me._documentNumber & StringDecoder.GetString(-943708889) & Me._objectType &
                                            StringDecoder.GetString(-943591788) & Me._contextId & StringDecoder.GetString(-943593049), True)
                Try
                    totalRow = firstTable.Rows(0)
                    If totalRow.IsNull(StringDecoder.GetString(-943711212)) = False Then firstTotal = totalRow.Item(StringDecoder.GetString(-943711212))
                    totalRow = Nothing
                Finally
                    If Not firstTable Is Nothing Then firstTable.Dispose()
                End Try

                Dim secondTable As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943478783) & Me._documentNumber & StringDecoder.GetString(-943708889) & Me._objectType &
                                               StringDecoder.GetString(-943591788) & Me._contextId & StringDecoder.GetString(-943591770), True)
                Try
                    totalRow = secondTable.Rows(0)
                    If totalRow.IsNull(StringDecoder.GetString(-943711212)) = False Then secondTotal = totalRow.Item(StringDecoder.GetString(-943711212))
                    totalRow = Nothing
                Finally
                    If Not secondTable Is Nothing Then secondTable.Dispose()
                End Try

                Dim thirdTable As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943492486) & Me._documentNumber & StringDecoder.GetString(-943669785) & Me._objectType &
                                               StringDecoder.GetString(-943492426) & Me._contextId, True)
                Try
                    totalRow = thirdTable.Rows(0)

                    If totalRow.IsNull(StringDecoder.GetString(-943711212)) = False Then thirdTotal = totalRow.Item(StringDecoder.GetString(-943711212))
                    totalRow = Nothing
                Finally
                    If Not thirdTable Is Nothing Then thirdTable.Dispose()
                End Try

                ' The totals are not shown in query order. The first goes to the fifth label, the
                ' second to the third label and the third to the fourth label, each formatted with
                ' the same decoded pattern.
                Me.GetFifthLabel().Text = Format(firstTotal, StringDecoder.GetString(-943710070))
                Me.GetThirdLabel().Text = Format(secondTotal, StringDecoder.GetString(-943710070))
                Me.GetFourthLabel().Text = Format(thirdTotal, StringDecoder.GetString(-943710070))

        End Select

        ' On the normal path the refresh timer is restarted and grid layout resumed, and then
        ' LimpiarMemoria runs.
        GetRefreshTimer().Start()
        GetRecordsGrid().ResumeLayout()

        AppGlobals.Functions.LimpiarMemoria()

    End Sub

    ''' <summary>
    ''' Puts a backslash before each backslash, single quote and double quote, and returns an empty
    ''' string for Nothing. Backslashes are doubled first so the backslashes added for quotes are
    ''' not doubled again: A\B'C becomes A\\B\'C.
    ''' </summary>
    Private Shared Function EscapeSqlText(ByVal value As String) As String
        If value Is Nothing Then Return String.Empty
        Return value.Replace("\", "\\").Replace("'", "\'").Replace("""", "\""")
    End Function

End Class
