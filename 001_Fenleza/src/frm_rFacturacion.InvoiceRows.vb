' Builds a grouped report grid of document rows for one partial form class. Settings come from the
' report profile, the date selector and several command-list filters, and are used to compose one
' query string. Each returned row is then placed into a filter tab picked by the grouping mode,
' and its amounts are added to that tab's grid and to the tab's total line. The grouping settings
' are cached in form fields between calls, and a change in any of them clears the existing tabs
' before new ones are filled. Layout is suspended with code 1 before the rows are loaded and
' released with code 2 at the end, after the tabs are pruned, total rows are added and the totals
' grid is built.
Imports DrataLor.Estructuras
Partial Public Class frm_rFacturacion
    Inherits Fenleza.frmDatos

    ''' <summary>
    ''' Rebuilds every filter tab from scratch on each call. A later call with unchanged settings
    ''' keeps the tabs but resets their totals and runs the query again. Within one call, a record
    ''' id that comes back in several query rows fills one grid row and adds up on it. No value is
    ''' returned; all results land in the tab grids and their total lines.
    ''' </summary>
    Private Sub LoadInvoiceRows()

        Call HideFilterPanels(True)

        ' Three integer settings drive the rest of the method: iOrigen picks how rows are grouped
        ' into tabs, iOrden decides whether the query is limited to a single customer code (value
        ' 2), and iValorMayor adds one of two range conditions (values 2 and 3).
        Dim iOrigen As Integer = CInt(_reportProfile.LeerValor(StringTable.GetString(-943585778), 1))
        Dim iOrden As Integer = CInt(_reportProfile.LeerValor(StringTable.GetString(-943585393), 1))
        Dim iValorMayor As Integer = CInt(_reportProfile.LeerValor(StringTable.GetString(-943587267), 1))

        Dim iTipo As dcTipoObjeto = dcTipoObjeto.ObjetoNinguno
        ' Cliente and Proveedor read the same profile key but pass Factura or FacturaProveedor as
        ' the second argument. Any other object type leaves iTipo as ObjetoNinguno, which later
        ' means "all document types of this side" with signed totals.
        Select Case _objectType
            Case dcTipoObjeto.Cliente
                iTipo = CType(CInt(_reportProfile.LeerValor(StringTable.GetString(-943672299), dcTipoObjeto.Factura)), dcTipoObjeto)
            Case dcTipoObjeto.Proveedor
                iTipo = CType(CInt(_reportProfile.LeerValor(StringTable.GetString(-943672299), dcTipoObjeto.FacturaProveedor)), dcTipoObjeto)
        End Select

        Dim dInicio As Date = GetDateSelector().FechaIni
        Dim dFin As Date = GetDateSelector().FechaFin

        ' Tabs are discarded only when a cached grouping, date, mode or type value differs from
        ' the new one. Otherwise the existing tabs are reused and only reset. The cache below must
        ' be written after this check; writing it first would make the check always pass.
        If Not (_selectedIndex = iOrigen) Or Not (dInicio = _startDate) Or Not (dFin = _endDate) Or Not (iOrden = _reportMode) Or Not (iTipo = _endObjectType) Then
            Call RemoveFilterTabs(True)
        End If

        _selectedIndex = iOrigen
        _startDate = dInicio
        _endDate = dFin

        _selectedIndex = iOrigen
        _reportMode = iOrden
        _endObjectType = iTipo

        ' Totals are reset on every call, including when the tabs are kept. Without this, running
        ' the report twice with the same settings would add each amount twice.
        Call ResetFilterTotals()

        ' Every grouping except mode 1 gets an extra tab created up front under a fixed key,
        ' before any data rows are read. Mode 1 makes its single tab inside the row loop instead.
        If Not (iOrigen = 1) Then
            Call Me.GetOrCreateFilterTab(StringTable.GetString(-943586312), AppGlobals.Variables.MostrarSistema(StringTable.GetString(-943710376), 54), iTipo)
        End If

        Dim tFiltro As celTotalFiltro
        Dim cel As celTotalFiltro
        Dim iIet As Decimal

        ' Only grouping mode 4 pre-creates its tabs from a separate lookup query. That way tabs
        ' exist in sorted order even for values that end up with no matching rows, and they are
        ' marked Revisado = False.
        Select Case iOrigen
            Case 4
                Dim sCad8 As String = String.Empty
                Select Case iOrigen
                    Case 4
                        sCad8 = StringTable.GetString(-943579050)
                End Select
                Using tFH As DataTable = AppGlobals.Connection.Consultar(StringTable.GetString(-943586776) & Empresa & StringTable.GetString(-943619118) & sCad8, True)
                    Dim sClientes1() As String
                    ' The array starts empty (upper bound -1) and grows by one slot per row. With
                    ' three lookup rows it goes from length 0 to 1, 2 and then 3, and each decoded
                    ' value is written to the last slot.
                    ReDim sClientes1(-1)
                    For Each RGh As DataRow In tFH.Rows
                        ReDim Preserve sClientes1(sClientes1.Length)
                        sClientes1(sClientes1.Length - 1) = LicenseManager.DecodeCipherText(CStr(RGh(StringTable.GetString(-943717035))))
                    Next
                    ' Sorting before the tabs are created makes the tab order alphabetical by
                    ' decoded value, not by the order the lookup query returned.
                    Array.Sort(sClientes1)
                    For Each sC1 As String In sClientes1
                        tFiltro = Me.GetOrCreateFilterTab(sC1, sC1, iTipo)
                        tFiltro.Revisado = False
                    Next
                End Using
        End Select

        ' The trailing piece of the query is a fixed start, plus one extra piece for each grouping
        ' mode that needs it (2, 4, 5, 6, 7, 9, 11 to 15), plus a fixed end. Modes 1, 3 and 10 add
        ' nothing. A final Replace turns every occurrence of one piece into the start piece.
        Dim sSelect As String
        sSelect = StringTable.GetString(-943586752)
        Select Case iOrigen
            Case 2
                sSelect &= StringTable.GetString(-943716088)
            Case 4
                sSelect &= StringTable.GetString(-943583576)
            Case 5
                sSelect &= StringTable.GetString(-943586685)
            Case 6
                sSelect &= StringTable.GetString(-943621228)
            Case 7
                sSelect &= StringTable.GetString(-943549640)
            Case 9
                sSelect &= StringTable.GetString(-943563534)
            Case 11
                sSelect &= StringTable.GetString(-943576530)
            Case 12
                sSelect &= StringTable.GetString(-943576558)
            Case 13
                sSelect &= StringTable.GetString(-943549644)
            Case 14
                sSelect &= StringTable.GetString(-943715882)
            Case 15
                sSelect &= StringTable.GetString(-943562996)
        End Select
        sSelect &= StringTable.GetString(-943578294)
        sSelect = sSelect.Replace(StringTable.GetString(-943583879), StringTable.GetString(-943586752))

        Dim sTot1 As String = String.Empty
        ' The document-type condition lists several numeric enum values, joined by the same
        ' separator piece, when no single type is chosen. Cliente gets seven types and Proveedor
        ' gets four. A chosen type produces a list with only its own numeric value.
        If iTipo = dcTipoObjeto.ObjetoNinguno Then
            Select Case _objectType
                Case dcTipoObjeto.Cliente
                    sTot1 = StringTable.GetString(-943615553) & dcTipoObjeto.Factura & StringTable.GetString(-943717017) & dcTipoObjeto.NotaCargo & StringTable.GetString(-943717017) & dcTipoObjeto.NotaCredito & StringTable.GetString(-943717017) & dcTipoObjeto.Devolucion & StringTable.GetString(-943717017) & dcTipoObjeto.CobroParcial & StringTable.GetString(-943717017) & dcTipoObjeto.NotaCreditoEspecial & StringTable.GetString(-943717017) & dcTipoObjeto.FacturaEspecial & StringTable.GetString(-943695351)
                Case dcTipoObjeto.Proveedor
                    sTot1 = StringTable.GetString(-943615553) & dcTipoObjeto.FacturaProveedor & StringTable.GetString(-943717017) & dcTipoObjeto.NotaCargoProveedor & StringTable.GetString(-943717017) & dcTipoObjeto.NotaCreditoProveedor & StringTable.GetString(-943717017) & dcTipoObjeto.DevolucionProveedor & StringTable.GetString(-943695351)
            End Select
        Else
            sTot1 = StringTable.GetString(-943615553) & CStr(CInt(iTipo)) & StringTable.GetString(-943695351)
        End If

        Dim sFiltroImpuesto As String = String.Empty

        ' When list D reports Seleccionado(-1), the tax condition depends on the document type.
        ' Factura, FacturaProveedor, NotaCredito and NotaCreditoProveedor use the first piece, and
        ' the other listed types, including ObjetoNinguno, use the second. Any other iTipo value
        ' leaves it empty. When the list does not report Seleccionado(-1), the first piece is
        ' always used.
        If _commandListD.Seleccionado(-1) Then

            Select Case iTipo

                Case dcTipoObjeto.Factura, dcTipoObjeto.FacturaProveedor, dcTipoObjeto.NotaCredito, dcTipoObjeto.NotaCreditoProveedor

                    sFiltroImpuesto = StringTable.GetString(-943555222)

                Case dcTipoObjeto.NotaCargo, dcTipoObjeto.NotaCargoProveedor, dcTipoObjeto.Devolucion, dcTipoObjeto.DevolucionProveedor, _
                    dcTipoObjeto.CobroParcial, dcTipoObjeto.NotaCreditoEspecial, dcTipoObjeto.FacturaEspecial, dcTipoObjeto.ObjetoNinguno

                    sFiltroImpuesto = StringTable.GetString(-943555207)

            End Select

        Else

            sFiltroImpuesto = StringTable.GetString(-943555222)

        End If

        ' sCliente and sFiltro2 start as the same fixed piece, so they add only that piece to the
        ' query unless iOrden is 2 or the extra list has a selection.
        Dim sCliente As String = StringTable.GetString(-943718069)
        Dim sFiltro2 As String = StringTable.GetString(-943718069)
        Dim sClientePeriodo As String = StringTable.GetString(-943583864)
        Dim sWhereRango As String = String.Empty
        Dim sTot2 As String

        If iOrden = 2 Then
            sCliente = StringTable.GetString(-943691163) & CStr(GetCustomerCode().IndiceCliente) & StringTable.GetString(-943718069)
        End If
        ' A selection in the extra command list adds a condition built from the numeric object
        ' type, the company and the list's selected filter. It also adds one more piece to the
        ' customer-period condition.
        If Not (_commandListExtra.Seleccionado(-1)) Then
            sFiltro2 = StringTable.GetString(-943578280) & CStr(CInt(_objectType)) & StringTable.GetString(-943578181) & Empresa & StringTable.GetString(-943584243) & _commandListExtra.FiltroSeleccionado(StringTable.GetString(-943578161)) & StringTable.GetString(-943584240)
            sClientePeriodo &= StringTable.GetString(-943578149)
        End If

        Select Case iValorMayor
            Case 2
                ' The range condition compares against the literal byte value 1. Modes 2 and 3
                ' differ only in the leading piece, and any other iValorMayor leaves the condition
                ' empty.
                sWhereRango = StringTable.GetString(-943549632) & CStr(CByte(1)) & StringTable.GetString(-943718069)
            Case 3
                sWhereRango = StringTable.GetString(-943709551) & CStr(CByte(1)) & StringTable.GetString(-943718069)
        End Select

        ' The customer-period condition starts as a fixed piece. If nothing was appended to it
        ' after the Replace (no extra-list piece and an empty filter from list H), it still equals
        ' that piece and is dropped, so the query gets no empty condition.
        sClientePeriodo &= _commandListH.FiltroSeleccionado(StringTable.GetString(-943563534))
        sClientePeriodo = sClientePeriodo.Replace(StringTable.GetString(-943584167), StringTable.GetString(-943584149))
        If sClientePeriodo = StringTable.GetString(-943583864) Then
            sClientePeriodo = String.Empty
        End If
        ' The full query is assembled in this fixed order: extra-list filter, tax filter around
        ' list D's filter, lists C, E and F, company, type list, the date range formatted by
        ' FechaMySQL, lists A and B, customer, range, customer-period and the trailing piece.
        ' Reordering these pieces changes the query text.
        sTot2 = StringTable.GetString(-943549609) & sFiltro2 & StringTable.GetString(-943549838) & sFiltroImpuesto & StringTable.GetString(-943546965) & _commandListD.FiltroSeleccionado(StringTable.GetString(-943566552)) & sFiltroImpuesto & StringTable.GetString(-943556521) & _commandListC.FiltroSeleccionado(StringTable.GetString(-943575282)) & _commandListE.FiltroSeleccionado(StringTable.GetString(-943575270)) & _commandListF.FiltroSeleccionado(StringTable.GetString(-943575274)) & StringTable.GetString(-943546904) & Empresa & StringTable.GetString(-943671645) & sTot1 & StringTable.GetString(-943583985) & AppGlobals.Functions.FechaMySQL(dInicio, True) & StringTable.GetString(-943619118) & AppGlobals.Functions.FechaMySQL(dFin, True) & StringTable.GetString(-943584243) & _commandListA.FiltroSeleccionado(StringTable.GetString(-943564270)) & _commandListB.FiltroSeleccionado(StringTable.GetString(-943578144)) & sCliente & sWhereRango & sClientePeriodo & sSelect

        ' Layout is suspended with code 1 here and released with code 2 at the very end. Every
        ' grid row below is added while layout is suspended.
        Call SetFiltersLayoutSuspended(1)

        Dim sNombre As String
        Dim sTP As String
        Dim sD As String
        Dim sUS As String
        Dim sTipoD As String
        Dim iImp As Decimal
        Dim iDesc As Decimal
        Dim iSub As Decimal
        Dim iImpIE As Decimal
        Dim iY As Decimal
        Dim sFechaEstatus As String
        Dim sEstatusFactura As String
        Dim sSucursal As String
        Dim sSubTipo As String
        Dim sTipo As String
        Dim sCentro As String
        Dim GRPos As DataGridViewRow
        Dim CBpos As DataGridViewCellCollection
        Dim CBtot As DataGridViewCellCollection

        Dim tComplemento As clsTipoComplemento
        Dim CompRetIVA6 As clsComplementoRetencionIVA6
        Dim pRetIVA6 As clsComplementoRetencionIVA6.clsPartidaRetencion

        ' A one-step progress display covers the query itself. It is closed and restarted once the
        ' row count is known.
        AppGlobals.Functions.IniciarProgreso(1, True, 1, Me.FindForm())
        AppGlobals.Functions.MostrarMensajeAvance(StringTable.GetString(-943583660))
        AppGlobals.Functions.Avanzar()

        Using CMgen As DataTable = AppGlobals.Connection.Consultar(sTot2, True)

            AppGlobals.Functions.TerminarProgreso()
            ' Progress steps are the row count divided by 200, truncated. For 1050 rows, Int(5.25)
            ' gives 5 steps, and the loop calls Avanzar at rows 200, 400, 600, 800 and 1000, which
            ' is exactly 5 calls.
            AppGlobals.Functions.IniciarProgreso(1, True, CInt(Int(CMgen.Rows.Count / 200)), Me.FindForm())
            AppGlobals.Functions.MostrarMensajeAvance(StringTable.GetString(-943583621))

            Dim [iF] As Integer
            [iF] = 0

            For Each dFila As DataRow In CMgen.Rows

                [iF] += 1
                If [iF] Mod 200 = 0 Then
                    AppGlobals.Functions.Avanzar()
                End If
                ' Clearing tFiltro and every per-row value at the start of each pass keeps a value
                ' from the previous row from leaking into a row whose column is null.
                tFiltro = Nothing

                sNombre = LicenseManager.DecodeCipherText(CStr(dFila(StringTable.GetString(-943673070))))

                sTP = String.Empty
                sD = String.Empty
                sUS = String.Empty
                sTipoD = String.Empty
                iImp = 0
                iDesc = 0
                iSub = 0
                iImpIE = 0
                iY = 0
                sFechaEstatus = String.Empty
                sEstatusFactura = String.Empty
                sSucursal = String.Empty

                sSubTipo = AppGlobals.Variables.MostrarSubTipoObjeto(CLng(dFila(StringTable.GetString(-943714562))))
                sTipo = AppGlobals.Variables.MostrarTipoObjeto(CLng(dFila(StringTable.GetString(-943717850))))
                sCentro = String.Empty
                If Not (dFila.IsNull(StringTable.GetString(-943583576))) Then
                    sTP = LicenseManager.DecodeCipherText(CStr(dFila(StringTable.GetString(-943583576))))
                End If
                If Not (dFila.IsNull(StringTable.GetString(-943716088))) Then
                    sD = CStr(dFila(StringTable.GetString(-943716088)))
                Else
                    sD = AppGlobals.Variables.MostrarTipoObjeto(CLng(dFila(StringTable.GetString(-943717850))))
                End If
                If Not (dFila.IsNull(StringTable.GetString(-943621228))) Then
                    sUS = CStr(dFila(StringTable.GetString(-943621228)))
                End If
                ' The amount falls back to a second column when the first is null. If it is still
                ' 0 after iY is worked out below, it takes iY's value.
                If Not (dFila.IsNull(StringTable.GetString(-943702912))) Then
                    iImp = CDec(dFila(StringTable.GetString(-943702912)))
                Else
                    iImp = CDec(dFila(StringTable.GetString(-943714825)))
                End If
                If Not (dFila.IsNull(StringTable.GetString(-943678907))) Then
                    iDesc = CDec(dFila(StringTable.GetString(-943678907)))
                Else
                    iDesc = 0
                End If
                If Not (dFila.IsNull(StringTable.GetString(-943705313))) Then
                    iImpIE = CDec(dFila(StringTable.GetString(-943706536)))
                Else
                    iImpIE = 0
                End If
                If Not (dFila.IsNull(StringTable.GetString(-943715930))) Then
                    sSucursal = CStr(dFila(StringTable.GetString(-943715882)))
                End If
                If Not (dFila.IsNull(StringTable.GetString(-943634680))) Then
                    sFechaEstatus = CStr(dFila(StringTable.GetString(-943635228)))
                    sEstatusFactura = CStr(dFila(StringTable.GetString(-943634680)))
                End If
                If Not (dFila.IsNull(StringTable.GetString(-943562996))) Then
                    sCentro = CStr(dFila(StringTable.GetString(-943562996)))
                End If
                ' When the Y column is present, a retention amount is subtracted if the row's
                ' complement text holds a retention-IVA complement with a matching line. For
                ' example, 1160 less a matching RetencionIVA of 40 gives 1120. With no complement,
                ' no retention entry or no matching line, iY keeps the full column value.
                If Not (dFila.IsNull(StringTable.GetString(-943711212))) Then
                    iY = CDec(dFila(StringTable.GetString(-943711212)))
                    If Not dFila.IsNull(StringTable.GetString(-943714704)) AndAlso CStr(dFila(StringTable.GetString(-943714704))).Length > 0 Then
                        tComplemento = clsTipoComplemento.ObtenerObjeto(CStr(dFila(StringTable.GetString(-943714704))))

                        If Not (tComplemento Is Nothing) Then
                            If tComplemento.ExisteTipoComplemento(dcTipoComplemento.tcRetencionIVA) Then
                                CompRetIVA6 = Nothing
                                CompRetIVA6 = clsComplementoRetencionIVA6.ObtenerObjeto(tComplemento.ObtenerCadenaComplemento(dcTipoComplemento.tcRetencionIVA))
                                If Not (CompRetIVA6 Is Nothing) Then
                                    pRetIVA6 = CompRetIVA6.BuscarPartida(CStr(dFila(StringTable.GetString(-943673015))))
                                    If Not (pRetIVA6 Is Nothing) Then
                                        iY -= pRetIVA6.RetencionIVA
                                    End If
                                End If

                            End If
                        End If
                    End If
                Else
                    ' When the first Y column is null, iY comes from another column and no
                    ' retention is subtracted.
                    iY = CDec(dFila(StringTable.GetString(-943715327)))
                End If

                iSub = CDec(dFila(StringTable.GetString(-943703114)))

                ' A zero amount is replaced by iY, so a row whose amount column held 0 still shows
                ' and totals the Y value.
                If iImp = 0 Then
                    iImp = iY
                End If
                sTipoD = AppGlobals.Variables.MostrarSistema(StringTable.GetString(-943563700), CByte(dFila(StringTable.GetString(-943563534))))

                ' Each grouping mode gives a tab key (first argument) and a tab caption (second
                ' argument). Rows with equal keys share a tab. Modes 1 to 7 and 9 to 15 are
                ' handled; mode 1 puts every row under one fixed key.
                Select Case iOrigen
                    Case 1
                        tFiltro = Me.GetOrCreateFilterTab(StringTable.GetString(-943586371), AppGlobals.Variables.MostrarSistema(StringTable.GetString(-943710376), 36), iTipo)
                    Case 2
                        tFiltro = Me.GetOrCreateFilterTab(sD, sD, iTipo)
                    Case 3
                        ' Mode 3 keys the tab on the date column formatted as Entero8 and captions
                        ' it with the same column formatted as Texto.
                        tFiltro = Me.GetOrCreateFilterTab(AppGlobals.Functions.Formato(dFila(StringTable.GetString(-943706937)), tvTipoCampo.Entero8, 0, True, False), AppGlobals.Functions.Formato(dFila(StringTable.GetString(-943706937)), tvTipoCampo.Texto, 0, True, False), iTipo)
                    Case 4
                        tFiltro = Me.GetOrCreateFilterTab(sTP, sTP, iTipo)
                    Case 5
                        ' Mode 5 keys on code plus decoded name run together, and puts a separator
                        ' piece between them in the caption.
                        tFiltro = Me.GetOrCreateFilterTab(CStr(dFila(StringTable.GetString(-943697091))) & sNombre, CStr(dFila(StringTable.GetString(-943697091))) & StringTable.GetString(-943711179) & sNombre, iTipo)
                    Case 6
                        tFiltro = Me.GetOrCreateFilterTab(sUS, sUS, iTipo)
                    Case 7
                        tFiltro = Me.GetOrCreateFilterTab(CStr(dFila(StringTable.GetString(-943715989))), CStr(dFila(StringTable.GetString(-943715989))), iTipo)
                    Case 9
                        tFiltro = Me.GetOrCreateFilterTab(CStr(dFila(StringTable.GetString(-943563534))), sTipoD, iTipo)
                    Case 10
                        ' Mode 10 keys on month number followed by year. Month 1 of a four-digit
                        ' year gives a five-character key and month 11 a six-character one, so
                        ' they stay distinct. The caption uses a date format from the string
                        ' table.
                        tFiltro = Me.GetOrCreateFilterTab(CStr(CDate(dFila(StringTable.GetString(-943706937))).Month) & CStr(CDate(dFila(StringTable.GetString(-943706937))).Year), Format(CDate(dFila(StringTable.GetString(-943706937))), StringTable.GetString(-943583559)), iTipo)
                    Case 11
                        tFiltro = Me.GetOrCreateFilterTab(sFechaEstatus, sEstatusFactura, iTipo)
                    Case 12
                        tFiltro = Me.GetOrCreateFilterTab(sSubTipo, sSubTipo, iTipo)
                    Case 13
                        tFiltro = Me.GetOrCreateFilterTab(sTipo, sTipo, iTipo)
                    Case 14
                        tFiltro = Me.GetOrCreateFilterTab(sSucursal, sSucursal, iTipo)
                    Case 15
                        tFiltro = Me.GetOrCreateFilterTab(sCentro, sCentro, iTipo)
                End Select

                cel = tFiltro
                GRPos = Nothing
                ' IDLinea maps each record id string to the index of its grid row. The first time
                ' an id is seen, a new row is created and its descriptive cells and subtotal are
                ' filled. Later rows with the same id only reuse that index, so the per-tax,
                ' discount, Y and amount columns keep adding up while the subtotal is counted
                ' once.
                If Not cel.IDLinea.Contains(CStr(dFila(StringTable.GetString(-943717056)))) Then
                    cel.Filtro.RowCount += 1
                    GRPos = cel.Filtro.Rows(cel.Filtro.Rows.Count - 1)
                    cel.IDLinea.Add(GRPos.Index, CStr(dFila(StringTable.GetString(-943717056))))
                    With GRPos.Cells
                        .Item(StringTable.GetString(-943626180)).Value = sTipo
                        ' The document cell joins two columns, plus a marker piece when the flag
                        ' column equals 1.
                        .Item(StringTable.GetString(-943705958)).Value = CStr(dFila(StringTable.GetString(-943715989))) & CStr(dFila(StringTable.GetString(-943715995))) & CStr(IIf(CByte(dFila(StringTable.GetString(-943704759))) = 1, StringTable.GetString(-943577056), String.Empty))
                        If iTipo = dcTipoObjeto.ObjetoNinguno Then
                            If CInt(dFila(StringTable.GetString(-943717850))) <> dcTipoObjeto.CobroParcial Then
                                ' The Tag is 1 when the flag column is not 1, and 0 when it is.
                                ' For example, flag 1 gives Tag 0. In all-types mode, CobroParcial
                                ' rows get no Tag on this cell.
                                .Item(StringTable.GetString(-943705958)).Tag = CByte(IIf(Not (CByte(dFila(StringTable.GetString(-943704759))) = 1), 1, 0))
                            End If
                        Else
                            .Item(StringTable.GetString(-943705958)).Tag = CByte(IIf(Not (CByte(dFila(StringTable.GetString(-943704759))) = 1), 1, 0))
                        End If
                        .Item(StringTable.GetString(-943697091)).Value = dFila(StringTable.GetString(-943697091))
                        .Item(StringTable.GetString(-943673070)).Value = sNombre
                        .Item(StringTable.GetString(-943705597)).Value = LicenseManager.DecodeCipherText(CStr(dFila(StringTable.GetString(-943705597))))
                        ' Tags carry numbers that are not displayed: the name cell keeps a Long
                        ' from another column, the type cell keeps the numeric document type, and
                        ' the row Tag below keeps the record id.
                        .Item(StringTable.GetString(-943673070)).Tag = CLng(dFila(StringTable.GetString(-943616018)))
                        .Item(StringTable.GetString(-943716088)).Value = sD
                        .Item(StringTable.GetString(-943716088)).Tag = CLng(dFila(StringTable.GetString(-943717850)))
                        .Item(StringTable.GetString(-943705962)).Value = dFila(StringTable.GetString(-943706937))
                        .Item(StringTable.GetString(-943564194)).Value = sTipoD
                        .Item(StringTable.GetString(-943577021)).Value = sSubTipo
                        .Item(StringTable.GetString(-943705462)).Value = CStr(dFila(StringTable.GetString(-943717840)))
                        .Item(StringTable.GetString(-943715882)).Value = sSucursal
                        tFiltro.Filtro.Rows(tFiltro.Filtro.RowCount - 1).Tag = CLng(dFila(StringTable.GetString(-943717056)))
                        ' In all-types mode, the subtotal sign follows the document type. Factura,
                        ' FacturaProveedor, NotaCargo, NotaCargoProveedor, CobroParcial and
                        ' FacturaEspecial are positive; NotaCredito, NotaCreditoProveedor,
                        ' Devolucion, DevolucionProveedor and NotaCreditoEspecial are negated; any
                        ' other type shows zero. With one chosen type, the value is never negated.
                        If iTipo = dcTipoObjeto.ObjetoNinguno Then
                            Select Case CType(CInt(dFila(StringTable.GetString(-943717850))), dcTipoObjeto)
                                Case dcTipoObjeto.Factura, dcTipoObjeto.FacturaProveedor, dcTipoObjeto.NotaCargo, dcTipoObjeto.NotaCargoProveedor, _
                                    dcTipoObjeto.CobroParcial, dcTipoObjeto.FacturaEspecial
                                    ' Rounding uses the company's sale-amount decimals with
                                    ' midpoints away from zero. With 2 decimals, 10.005 becomes
                                    ' 10.01 and -10.005 becomes -10.01.
                                    .Item(StringTable.GetString(-943547180)).Value = Decimal.Round(iSub, _datosEmpresa.DecimalImportesVenta, MidpointRounding.AwayFromZero)
                                Case dcTipoObjeto.NotaCredito, dcTipoObjeto.NotaCreditoProveedor, dcTipoObjeto.Devolucion, dcTipoObjeto.DevolucionProveedor, _
                                    dcTipoObjeto.NotaCreditoEspecial
                                    .Item(StringTable.GetString(-943547180)).Value = Decimal.Round(-iSub, _datosEmpresa.DecimalImportesVenta, MidpointRounding.AwayFromZero)
                                Case Else
                                    .Item(StringTable.GetString(-943547180)).Value = Decimal.Zero
                            End Select
                        Else
                            .Item(StringTable.GetString(-943547180)).Value = Decimal.Round(iSub, _datosEmpresa.DecimalImportesVenta, MidpointRounding.AwayFromZero)
                        End If
                    End With
                    With tFiltro.Linea.Cells
                        ' The subtotal goes into the tab's total line only for rows whose flag is
                        ' not 1, and only when the grid row is first created. Flag-1 rows still
                        ' show a subtotal on their own row but add nothing to the tab total.
                        If CByte(IIf(Not (CByte(dFila(StringTable.GetString(-943704759))) = 1), 1, 0)) = 1 Then
                            If iTipo = dcTipoObjeto.ObjetoNinguno Then
                                Select Case CType(CInt(dFila(StringTable.GetString(-943717850))), dcTipoObjeto)
                                    Case dcTipoObjeto.Factura, dcTipoObjeto.FacturaProveedor, dcTipoObjeto.NotaCargo, dcTipoObjeto.NotaCargoProveedor, _
                                        dcTipoObjeto.CobroParcial, dcTipoObjeto.FacturaEspecial
                                        .Item(StringTable.GetString(-943547180)).Value = Decimal.Round(CDec(.Item(StringTable.GetString(-943547180)).Value) + iSub, _datosEmpresa.DecimalImportesVenta, MidpointRounding.AwayFromZero)
                                    Case dcTipoObjeto.NotaCredito, dcTipoObjeto.NotaCreditoProveedor, dcTipoObjeto.Devolucion, dcTipoObjeto.DevolucionProveedor, _
                                        dcTipoObjeto.NotaCreditoEspecial
                                        .Item(StringTable.GetString(-943547180)).Value = Decimal.Round(CDec(.Item(StringTable.GetString(-943547180)).Value) - iSub, _datosEmpresa.DecimalImportesVenta, MidpointRounding.AwayFromZero)
                                    Case Else
                                        .Item(StringTable.GetString(-943547180)).Value = Decimal.Zero
                                End Select
                            Else
                                .Item(StringTable.GetString(-943547180)).Value = Decimal.Round(CDec(.Item(StringTable.GetString(-943547180)).Value) + iSub, _datosEmpresa.DecimalImportesVenta, MidpointRounding.AwayFromZero)
                            End If
                        End If
                    End With
                Else
                    ' An id seen before is turned back into its grid row through the index stored
                    ' in IDLinea, so the amounts below add onto the existing row.
                    GRPos = cel.Filtro.Rows(CInt(cel.IDLinea.Item(CStr(dFila(StringTable.GetString(-943717056))))))
                End If

                CBpos = GRPos.Cells

                ' Per-row amounts are accumulated for every occurrence of an id. Factura-style and
                ' NotaCredito-style types read the first per-tax column family; Devolucion,
                ' NotaCargo, CobroParcial, NotaCreditoEspecial and FacturaEspecial read a second
                ' family. In all-types mode, NotaCredito, Devolucion and NotaCreditoEspecial
                ' subtract while the rest add. A null tax column counts as zero.
                Select Case CType(CInt(dFila(StringTable.GetString(-943717850))), dcTipoObjeto)
                    Case dcTipoObjeto.Factura, dcTipoObjeto.FacturaProveedor, dcTipoObjeto.NotaCredito, dcTipoObjeto.NotaCreditoProveedor
                        If iTipo = dcTipoObjeto.ObjetoNinguno Then
                            Select Case CType(CInt(dFila(StringTable.GetString(-943717850))), dcTipoObjeto)
                                Case dcTipoObjeto.Factura, dcTipoObjeto.FacturaProveedor
                                    For Each CEL1 As celImpuesto In _taxList
                                        iIet = CDec(IIf(dFila.IsNull(StringTable.GetString(-943547168) & CStr(CEL1.Numero)), Decimal.Zero, dFila(StringTable.GetString(-943547168) & CStr(CEL1.Numero))))
                                        CBpos.Item(StringTable.GetString(-943707745) & CStr(CEL1.Numero)).Value = Decimal.Round(CDec(CBpos.Item(StringTable.GetString(-943707745) & CStr(CEL1.Numero)).Value) + iIet, _datosEmpresa.DecimalImportesVenta, MidpointRounding.AwayFromZero)
                                    Next
                                    ' Discount and the other amount are carried only for the four
                                    ' types in this outer case. The Devolucion and NotaCargo group
                                    ' adds tax columns only.
                                    CBpos.Item(StringTable.GetString(-943678907)).Value = CDec(CBpos.Item(StringTable.GetString(-943678907)).Value) + iDesc
                                    CBpos.Item(StringTable.GetString(-943705313)).Value = CDec(CBpos.Item(StringTable.GetString(-943705313)).Value) + iImpIE
                                Case dcTipoObjeto.NotaCredito, dcTipoObjeto.NotaCreditoProveedor
                                    For Each CEL1 As celImpuesto In _taxList
                                        iIet = CDec(IIf(dFila.IsNull(StringTable.GetString(-943547168) & CStr(CEL1.Numero)), Decimal.Zero, dFila(StringTable.GetString(-943547168) & CStr(CEL1.Numero))))
                                        CBpos.Item(StringTable.GetString(-943707745) & CStr(CEL1.Numero)).Value = Decimal.Round(CDec(CBpos.Item(StringTable.GetString(-943707745) & CStr(CEL1.Numero)).Value) - iIet, _datosEmpresa.DecimalImportesVenta, MidpointRounding.AwayFromZero)
                                    Next
                                    CBpos.Item(StringTable.GetString(-943678907)).Value = Decimal.Round(CDec(CBpos.Item(StringTable.GetString(-943678907)).Value) - iDesc, _datosEmpresa.DecimalImportesVenta, MidpointRounding.AwayFromZero)
                                    CBpos.Item(StringTable.GetString(-943705313)).Value = Decimal.Round(CDec(CBpos.Item(StringTable.GetString(-943705313)).Value) - iImpIE, _datosEmpresa.DecimalImportesVenta, MidpointRounding.AwayFromZero)
                            End Select
                        Else
                            For Each CEL1 As celImpuesto In _taxList
                                iIet = CDec(IIf(dFila.IsNull(StringTable.GetString(-943547168) & CStr(CEL1.Numero)), Decimal.Zero, dFila(StringTable.GetString(-943547168) & CStr(CEL1.Numero))))
                                CBpos.Item(StringTable.GetString(-943707745) & CStr(CEL1.Numero)).Value = Decimal.Round(CDec(CBpos.Item(StringTable.GetString(-943707745) & CStr(CEL1.Numero)).Value) + iIet, _datosEmpresa.DecimalImportesVenta, MidpointRounding.AwayFromZero)
                            Next
                            CBpos.Item(StringTable.GetString(-943678907)).Value = Decimal.Round(CDec(CBpos.Item(StringTable.GetString(-943678907)).Value) + iDesc, _datosEmpresa.DecimalImportesVenta, MidpointRounding.AwayFromZero)
                            CBpos.Item(StringTable.GetString(-943705313)).Value = Decimal.Round(CDec(CBpos.Item(StringTable.GetString(-943705313)).Value) + iImpIE, _datosEmpresa.DecimalImportesVenta, MidpointRounding.AwayFromZero)
                        End If
                    Case dcTipoObjeto.Devolucion, dcTipoObjeto.DevolucionProveedor, dcTipoObjeto.NotaCargo, dcTipoObjeto.NotaCargoProveedor, _
                        dcTipoObjeto.CobroParcial, dcTipoObjeto.NotaCreditoEspecial, dcTipoObjeto.FacturaEspecial
                        If iTipo = dcTipoObjeto.ObjetoNinguno Then
                            Select Case CType(CInt(dFila(StringTable.GetString(-943717850))), dcTipoObjeto)
                                Case dcTipoObjeto.Devolucion, dcTipoObjeto.DevolucionProveedor, dcTipoObjeto.NotaCreditoEspecial
                                    For Each CEL1 As celImpuesto In _taxList
                                        iIet = CDec(IIf(dFila.IsNull(StringTable.GetString(-943577006) & CStr(CEL1.Numero)), Decimal.Zero, dFila(StringTable.GetString(-943577006) & CStr(CEL1.Numero))))
                                        CBpos.Item(StringTable.GetString(-943707745) & CStr(CEL1.Numero)).Value = Decimal.Round(CDec(CBpos.Item(StringTable.GetString(-943707745) & CStr(CEL1.Numero)).Value) - iIet, _datosEmpresa.DecimalImportesVenta, MidpointRounding.AwayFromZero)
                                    Next
                                Case dcTipoObjeto.NotaCargo, dcTipoObjeto.NotaCargoProveedor, dcTipoObjeto.CobroParcial, dcTipoObjeto.FacturaEspecial
                                    For Each CEL1 As celImpuesto In _taxList
                                        iIet = CDec(IIf(dFila.IsNull(StringTable.GetString(-943577006) & CStr(CEL1.Numero)), Decimal.Zero, dFila(StringTable.GetString(-943577006) & CStr(CEL1.Numero))))
                                        CBpos.Item(StringTable.GetString(-943707745) & CStr(CEL1.Numero)).Value = Decimal.Round(CDec(CBpos.Item(StringTable.GetString(-943707745) & CStr(CEL1.Numero)).Value) + iIet, _datosEmpresa.DecimalImportesVenta, MidpointRounding.AwayFromZero)
                                    Next
                            End Select
                        Else
                            For Each CEL1 As celImpuesto In _taxList
                                iIet = CDec(IIf(dFila.IsNull(StringTable.GetString(-943577006) & CStr(CEL1.Numero)), Decimal.Zero, dFila(StringTable.GetString(-943577006) & CStr(CEL1.Numero))))
                                CBpos.Item(StringTable.GetString(-943707745) & CStr(CEL1.Numero)).Value = Decimal.Round(CDec(CBpos.Item(StringTable.GetString(-943707745) & CStr(CEL1.Numero)).Value) + iIet, _datosEmpresa.DecimalImportesVenta, MidpointRounding.AwayFromZero)
                            Next
                        End If
                End Select

                ' The Y and amount columns follow the same sign rule as the subtotal in all-types
                ' mode. A type outside both lists leaves them unchanged. With one chosen type,
                ' they always add.
                If iTipo = dcTipoObjeto.ObjetoNinguno Then
                    Select Case CType(CInt(dFila(StringTable.GetString(-943717850))), dcTipoObjeto)
                        Case dcTipoObjeto.Factura, dcTipoObjeto.FacturaProveedor, dcTipoObjeto.NotaCargo, dcTipoObjeto.NotaCargoProveedor, _
                            dcTipoObjeto.CobroParcial, dcTipoObjeto.FacturaEspecial
                            CBpos.Item(StringTable.GetString(-943711212)).Value = Decimal.Round(CDec(CBpos.Item(StringTable.GetString(-943711212)).Value) + iY, _datosEmpresa.DecimalImportesVenta, MidpointRounding.AwayFromZero)
                            CBpos.Item(StringTable.GetString(-943702912)).Value = Decimal.Round(CDec(CBpos.Item(StringTable.GetString(-943702912)).Value) + iImp, _datosEmpresa.DecimalImportesVenta, MidpointRounding.AwayFromZero)
                        Case dcTipoObjeto.NotaCredito, dcTipoObjeto.NotaCreditoProveedor, dcTipoObjeto.Devolucion, dcTipoObjeto.DevolucionProveedor, _
                            dcTipoObjeto.NotaCreditoEspecial
                            CBpos.Item(StringTable.GetString(-943711212)).Value = Decimal.Round(CDec(CBpos.Item(StringTable.GetString(-943711212)).Value) - iY, _datosEmpresa.DecimalImportesVenta, MidpointRounding.AwayFromZero)
                            CBpos.Item(StringTable.GetString(-943702912)).Value = Decimal.Round(CDec(CBpos.Item(StringTable.GetString(-943702912)).Value) - iImp, _datosEmpresa.DecimalImportesVenta, MidpointRounding.AwayFromZero)
                    End Select
                Else
                    CBpos.Item(StringTable.GetString(-943711212)).Value = Decimal.Round(CDec(CBpos.Item(StringTable.GetString(-943711212)).Value) + iY, _datosEmpresa.DecimalImportesVenta, MidpointRounding.AwayFromZero)
                    CBpos.Item(StringTable.GetString(-943702912)).Value = Decimal.Round(CDec(CBpos.Item(StringTable.GetString(-943702912)).Value) + iImp, _datosEmpresa.DecimalImportesVenta, MidpointRounding.AwayFromZero)
                End If

                CBpos = Nothing

                ' Tab totals take every occurrence of a row whose flag is not 1; rows with flag 1
                ' are skipped entirely. In all-types mode, the first list adds and the
                ' NotaCredito, Devolucion and NotaCreditoEspecial list subtracts. CobroParcial is
                ' in neither list, so such rows add nothing to the tab total.
                CBtot = cel.Linea.Cells
                If CByte(IIf(Not (CByte(dFila(StringTable.GetString(-943704759))) = 1), 1, 0)) = 1 Then
                    If iTipo = dcTipoObjeto.ObjetoNinguno Then
                        Select Case CType(CInt(dFila(StringTable.GetString(-943717850))), dcTipoObjeto)
                            Case dcTipoObjeto.Factura, dcTipoObjeto.FacturaProveedor, dcTipoObjeto.NotaCargo, dcTipoObjeto.NotaCargoProveedor, dcTipoObjeto.FacturaEspecial
                                CBtot.Item(StringTable.GetString(-943702912)).Value = Decimal.Round(CDec(CBtot.Item(StringTable.GetString(-943702912)).Value) + iImp, _datosEmpresa.DecimalImportesVenta, MidpointRounding.AwayFromZero)
                                CBtot.Item(StringTable.GetString(-943711212)).Value = Decimal.Round(CDec(CBtot.Item(StringTable.GetString(-943711212)).Value) + iY, _datosEmpresa.DecimalImportesVenta, MidpointRounding.AwayFromZero)
                                ' Within the tab total, the column family is chosen again by type.
                                ' Factura-style rows also carry discount and the other amount with
                                ' the first tax family, and the other listed types carry only the
                                ' second tax family.
                                Select Case CType(CInt(dFila(StringTable.GetString(-943717850))), dcTipoObjeto)
                                    Case dcTipoObjeto.Factura, dcTipoObjeto.FacturaProveedor, dcTipoObjeto.NotaCredito, dcTipoObjeto.NotaCreditoProveedor
                                        CBtot.Item(StringTable.GetString(-943678907)).Value = Decimal.Round(CDec(CBtot.Item(StringTable.GetString(-943678907)).Value) + iDesc, _datosEmpresa.DecimalImportesVenta, MidpointRounding.AwayFromZero)
                                        CBtot.Item(StringTable.GetString(-943705313)).Value = Decimal.Round(CDec(CBtot.Item(StringTable.GetString(-943705313)).Value) + iImpIE, _datosEmpresa.DecimalImportesVenta, MidpointRounding.AwayFromZero)
                                        For Each CEL1 As celImpuesto In _taxList
                                            CBtot.Item(StringTable.GetString(-943707745) & CStr(CEL1.Numero)).Value = Decimal.Round(CDec(CBtot.Item(StringTable.GetString(-943707745) & CStr(CEL1.Numero)).Value) + CDec(IIf(dFila.IsNull(StringTable.GetString(-943547168) & CStr(CEL1.Numero)), Decimal.Zero, dFila(StringTable.GetString(-943547168) & CStr(CEL1.Numero)))), _datosEmpresa.DecimalImportesVenta, MidpointRounding.AwayFromZero)
                                        Next
                                    Case dcTipoObjeto.Devolucion, dcTipoObjeto.DevolucionProveedor, dcTipoObjeto.NotaCargo, dcTipoObjeto.NotaCargoProveedor, _
                                        dcTipoObjeto.CobroParcial, dcTipoObjeto.NotaCreditoEspecial, dcTipoObjeto.FacturaEspecial
                                        For Each CEL1 As celImpuesto In _taxList
                                            CBtot.Item(StringTable.GetString(-943707745) & CStr(CEL1.Numero)).Value = Decimal.Round(CDec(CBtot.Item(StringTable.GetString(-943707745) & CStr(CEL1.Numero)).Value) + CDec(IIf(dFila.IsNull(StringTable.GetString(-943577006) & CStr(CEL1.Numero)), Decimal.Zero, dFila(StringTable.GetString(-943577006) & CStr(CEL1.Numero)))), _datosEmpresa.DecimalImportesVenta, MidpointRounding.AwayFromZero)
                                        Next
                                End Select
                            Case dcTipoObjeto.NotaCredito, dcTipoObjeto.NotaCreditoProveedor, dcTipoObjeto.Devolucion, dcTipoObjeto.DevolucionProveedor, _
                                dcTipoObjeto.NotaCreditoEspecial
                                CBtot.Item(StringTable.GetString(-943702912)).Value = Decimal.Round(CDec(CBtot.Item(StringTable.GetString(-943702912)).Value) - iImp, _datosEmpresa.DecimalImportesVenta, MidpointRounding.AwayFromZero)
                                CBtot.Item(StringTable.GetString(-943711212)).Value = Decimal.Round(CDec(CBtot.Item(StringTable.GetString(-943711212)).Value) - iY, _datosEmpresa.DecimalImportesVenta, MidpointRounding.AwayFromZero)
                                Select Case CType(CInt(dFila(StringTable.GetString(-943717850))), dcTipoObjeto)
                                    Case dcTipoObjeto.Factura, dcTipoObjeto.FacturaProveedor, dcTipoObjeto.NotaCredito, dcTipoObjeto.NotaCreditoProveedor
                                        CBtot.Item(StringTable.GetString(-943678907)).Value = Decimal.Round(CDec(CBtot.Item(StringTable.GetString(-943678907)).Value) - iDesc, _datosEmpresa.DecimalImportesVenta, MidpointRounding.AwayFromZero)
                                        CBtot.Item(StringTable.GetString(-943705313)).Value = Decimal.Round(CDec(CBtot.Item(StringTable.GetString(-943705313)).Value) - iImpIE, _datosEmpresa.DecimalImportesVenta, MidpointRounding.AwayFromZero)
                                        For Each CEL1 As celImpuesto In _taxList
                                            CBtot.Item(StringTable.GetString(-943707745) & CStr(CEL1.Numero)).Value = Decimal.Round(CDec(CBtot.Item(StringTable.GetString(-943707745) & CStr(CEL1.Numero)).Value) - CDec(IIf(dFila.IsNull(StringTable.GetString(-943547168) & CStr(CEL1.Numero)), Decimal.Zero, dFila(StringTable.GetString(-943547168) & CStr(CEL1.Numero)))), _datosEmpresa.DecimalImportesVenta, MidpointRounding.AwayFromZero)
                                        Next
                                    Case dcTipoObjeto.Devolucion, dcTipoObjeto.DevolucionProveedor, dcTipoObjeto.NotaCargo, dcTipoObjeto.NotaCargoProveedor, _
                                        dcTipoObjeto.CobroParcial, dcTipoObjeto.NotaCreditoEspecial, dcTipoObjeto.FacturaEspecial
                                        For Each CEL1 As celImpuesto In _taxList
                                            CBtot.Item(StringTable.GetString(-943707745) & CStr(CEL1.Numero)).Value = Decimal.Round(CDec(CBtot.Item(StringTable.GetString(-943707745) & CStr(CEL1.Numero)).Value) - CDec(IIf(dFila.IsNull(StringTable.GetString(-943577006) & CStr(CEL1.Numero)), Decimal.Zero, dFila(StringTable.GetString(-943577006) & CStr(CEL1.Numero)))), _datosEmpresa.DecimalImportesVenta, MidpointRounding.AwayFromZero)
                                        Next
                                End Select
                        End Select
                    Else
                        ' With one chosen type, tab totals always add, still picking discount,
                        ' other amount and tax family by the row's own type.
                        CBtot.Item(StringTable.GetString(-943702912)).Value = Decimal.Round(CDec(CBtot.Item(StringTable.GetString(-943702912)).Value) + iImp, _datosEmpresa.DecimalImportesVenta, MidpointRounding.AwayFromZero)
                        CBtot.Item(StringTable.GetString(-943711212)).Value = Decimal.Round(CDec(CBtot.Item(StringTable.GetString(-943711212)).Value) + iY, _datosEmpresa.DecimalImportesVenta, MidpointRounding.AwayFromZero)
                        Select Case CType(CInt(dFila(StringTable.GetString(-943717850))), dcTipoObjeto)
                            Case dcTipoObjeto.Factura, dcTipoObjeto.FacturaProveedor, dcTipoObjeto.NotaCredito, dcTipoObjeto.NotaCreditoProveedor
                                CBtot.Item(StringTable.GetString(-943678907)).Value = Decimal.Round(CDec(CBtot.Item(StringTable.GetString(-943678907)).Value) + iDesc, _datosEmpresa.DecimalImportesVenta, MidpointRounding.AwayFromZero)
                                CBtot.Item(StringTable.GetString(-943705313)).Value = Decimal.Round(CDec(CBtot.Item(StringTable.GetString(-943705313)).Value) + iImpIE, _datosEmpresa.DecimalImportesVenta, MidpointRounding.AwayFromZero)
                                For Each CEL1 As celImpuesto In _taxList
                                    CBtot.Item(StringTable.GetString(-943707745) & CStr(CEL1.Numero)).Value = Decimal.Round(CDec(CBtot.Item(StringTable.GetString(-943707745) & CStr(CEL1.Numero)).Value) + CDec(IIf(dFila.IsNull(StringTable.GetString(-943547168) & CStr(CEL1.Numero)), Decimal.Zero, dFila(StringTable.GetString(-943547168) & CStr(CEL1.Numero)))), _datosEmpresa.DecimalImportesVenta, MidpointRounding.AwayFromZero)
                                Next
                            Case dcTipoObjeto.Devolucion, dcTipoObjeto.DevolucionProveedor, dcTipoObjeto.NotaCargo, dcTipoObjeto.NotaCargoProveedor, _
                                dcTipoObjeto.CobroParcial, dcTipoObjeto.NotaCreditoEspecial, dcTipoObjeto.FacturaEspecial
                                For Each CEL1 As celImpuesto In _taxList
                                    CBtot.Item(StringTable.GetString(-943707745) & CStr(CEL1.Numero)).Value = Decimal.Round(CDec(CBtot.Item(StringTable.GetString(-943707745) & CStr(CEL1.Numero)).Value) + CDec(IIf(dFila.IsNull(StringTable.GetString(-943577006) & CStr(CEL1.Numero)), Decimal.Zero, dFila(StringTable.GetString(-943577006) & CStr(CEL1.Numero)))), _datosEmpresa.DecimalImportesVenta, MidpointRounding.AwayFromZero)
                                Next
                        End Select
                    End If
                End If

                ' The per-row references are cleared so that the next row starts with no tab, row
                ' or cell collection attached.
                CBtot = Nothing
                cel = Nothing

            Next

            ' Ends the row-count progress display while the result table is still open, before it
            ' is disposed.
            AppGlobals.Functions.TerminarProgreso()

        End Using

        ' RemoveFilterTabs is called with False after loading, where the call before loading, on a
        ' settings change, passed True.
        Call RemoveFilterTabs(False)

        ' Total rows are added only after every data row is in place, so they come after all the
        ' accumulated rows.
        Call AddTotalRows()

        ' The totals grid is built for every grouping except mode 1, matching the extra tab that
        ' was created up front only for those modes.
        If Not (iOrigen = 1) Then
            Call BuildTotalsGrid(iTipo)
        End If

        ' Ends the layout suspension started with code 1 before the rows were loaded.
        Call SetFiltersLayoutSuspended(2)

    End Sub

End Class
