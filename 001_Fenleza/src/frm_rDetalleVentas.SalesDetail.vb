' Builds the sales-detail report on this form and groups its rows into total filters. It reads the
' report options from _reportProfile and the date selector, then assembles one SQL query from
' StringTable fragments and the form's filter controls and runs it through AppGlobals.Connection.
' Each returned row goes to a group chosen by the index type: it gets a detail line in that
' group's Filtro grid, and its amounts are added to the group's Linea summary row. The fields
' _lastReportType, _dateFrom, _dateTo and _customerId carry the previous run's options so that a
' rerun with unchanged options keeps the existing groups. Grid layout is suspended with
' SetFilterLayoutSuspended(1) before loading and resumed with SetFilterLayoutSuspended(2) at the
' end, and summary and total rows are added in between.
Imports DrataLor.Estructuras

Partial Public Class frm_rDetalleVentas
    Inherits frmDatos


    ''' <summary>
    ''' The order is fixed: decide whether to keep the old groups, pre-create groups, build and run
    ''' the query, fill the detail and summary lines, add the summary and total rows, and finally
    ''' recompute the percentages over the whole sales grid.
    ''' </summary>
    Private Sub BuildSalesDetail()
        Dim dr As DataRow
        Dim ocl As celTotalFiltro

        HideAllPanels(True)

        ' intTipoIndice picks the grouping used in every Select Case below. intFormatoDestino
        ' picks the date clause (1 or 2). When intAgrupado is 2, a per-customer field is added to
        ' the query. Each value is read with 1 as the second argument.
        Dim intTipoIndice As Integer = _reportProfile.LeerValor(StringTable.GetString(-943585778), 1)
        Dim intFormatoDestino As Integer = _reportProfile.LeerValor(StringTable.GetString(-943587267), 1)
        Dim intAgrupado As Integer = _reportProfile.LeerValor(StringTable.GetString(-943585393), 1)
        Dim datFechaIni As Date = GetSelectorFecha().FechaIni
        Dim datFechaFin As Date = GetSelectorFecha().FechaFin

        Dim strJuntaFiltro As String
        Dim strDeDescripcion As String
        Dim strAFecha As String
        Dim strTableroControl As String
        Dim strTipoCatalogo As String
        Dim strCampoFechaIndice As String
        Dim strValorJoin As String

        ' The previous groups are discarded only when the index type, either date or intAgrupado
        ' differs from the last run. For example, rerunning with the same type and dates keeps the
        ' existing groups and only resets them.
        If _lastReportType <> intTipoIndice Or datFechaIni <> _dateFrom Or datFechaFin <> _dateTo Or intAgrupado <> _customerId Then
            RemoveTotalFilters(True)
        End If
        ' These values are stored so the next call can compare against them.
        _lastReportType = intTipoIndice
        _dateFrom = datFechaIni
        _dateTo = datFechaFin

        _lastReportType = intTipoIndice
        _customerId = intAgrupado

        ResetTotalFilters()

        ' Every type except 1 gets one group created up front, labelled with system entry 54. Type
        ' 1 instead sends every row into a single group labelled with entry 36, created in the
        ' per-row Select Case.
        If intTipoIndice <> 1 Then
            CreateTotalFilter(StringTable.GetString(-943586312), AppGlobals.Variables.MostrarSistema(StringTable.GetString(-943710376), 54))
        End If

        Select Case intTipoIndice
            Case 4
                strTipoCatalogo = String.Empty
                Select Case intTipoIndice
                    Case 4
                        strTipoCatalogo = StringTable.GetString(-943579050)
                End Select

                ' For type 4, a catalog for the current Empresa is queried. One group is created
                ' per entry, in sorted order, and each is marked Revisado = False before any sales
                ' row is read.
                Using dtCatalogo As DataTable = AppGlobals.Connection.Consultar(StringTable.GetString(-943586776) & CStr(Empresa) & StringTable.GetString(-943619118) & strTipoCatalogo, True)
                    Dim adtTabla() As String = New String() {}

                    For Each dr In dtCatalogo.Rows
                        ' ReDim Preserve to the current Length raises the upper bound by one. An
                        ' empty array of length 0 becomes length 1, and the new last slot is then
                        ' filled.
                        ReDim Preserve adtTabla(adtTabla.Length)
                        adtTabla(adtTabla.Length - 1) = LicenseManager.DecodeCipherText(dr(StringTable.GetString(-943717035)))
                    Next
                    System.Array.Sort(adtTabla)
                    For Each strEnlace As String In adtTabla
                        ocl = CreateTotalFilter(strEnlace, strEnlace)
                        ocl.Revisado = False
                    Next
                End Using

        End Select

        ' The trailing clause of the query starts from a base fragment and gets a type-specific
        ' suffix. Types 1, 3, 8 and 10 get no suffix here.
        strTableroControl = StringTable.GetString(-943586752)

        Select Case intTipoIndice
            Case 2
                strTableroControl = strTableroControl & StringTable.GetString(-943716088)
            Case 4
                strTableroControl = strTableroControl & StringTable.GetString(-943583576)
            Case 5
                strTableroControl = strTableroControl & StringTable.GetString(-943586685)
            Case 6
                strTableroControl = strTableroControl & StringTable.GetString(-943621228)
            Case 7
                strTableroControl = strTableroControl & StringTable.GetString(-943563537)
            Case 9
                strTableroControl = strTableroControl & StringTable.GetString(-943563534)
            Case 11
                strTableroControl = strTableroControl & StringTable.GetString(-943673015)
            Case 12
                strTableroControl = strTableroControl & StringTable.GetString(-943576530)
            Case 13
                strTableroControl = strTableroControl & StringTable.GetString(-943576558)
            Case 14
                strTableroControl = strTableroControl & StringTable.GetString(-943715882)
            Case 15
                strTableroControl = strTableroControl & StringTable.GetString(-943562996)

        End Select
        ' strJuntaFiltro starts as a base fragment. If nothing is appended to it, it is cleared
        ' further down.
        strJuntaFiltro = StringTable.GetString(-943583864)
        strDeDescripcion = String.Empty
        strAFecha = String.Empty
        ' Format 1 uses FechaMySQL on both dates. Format 2 uses FechaHoraMySQL on the date part
        ' only, so both bounds fall at midnight, and adds a closing fragment. Any other value
        ' leaves the description and the date field empty and adds no date suffix.
        Select Case intFormatoDestino
            Case 1
                strDeDescripcion = StringTable.GetString(-943562991) & AppGlobals.Functions.FechaMySQL(datFechaIni, True) & StringTable.GetString(-943619118) & AppGlobals.Functions.FechaMySQL(datFechaFin, True)
                strAFecha = StringTable.GetString(-943562972)
                strTableroControl = strTableroControl & StringTable.GetString(-943578294)
            Case 2
                strDeDescripcion = StringTable.GetString(-943562956) & AppGlobals.Functions.FechaHoraMySQL(datFechaIni.Date, True) & StringTable.GetString(-943619118) & AppGlobals.Functions.FechaHoraMySQL(datFechaFin.Date, True) & StringTable.GetString(-943562917)
                strAFecha = StringTable.GetString(-943562898)
                strTableroControl = strTableroControl & StringTable.GetString(-943562895)
        End Select


        ' The replacement runs after the date suffix is appended, so it also reaches fragments
        ' added by that suffix.
        strTableroControl = strTableroControl.Replace(StringTable.GetString(-943583879), StringTable.GetString(-943586752))

        ' Both the date-index field and the join value default to the same fragment. Only
        ' intAgrupado = 2 wraps the selected customer's IndiceCliente into the field.
        strCampoFechaIndice = StringTable.GetString(-943718069)
        strValorJoin = StringTable.GetString(-943718069)
        If intAgrupado = 2 Then
            strCampoFechaIndice = StringTable.GetString(-943691163) & CStr(Me.GetSelectorCliente().IndiceCliente) & StringTable.GetString(-943718069)
        End If

        ' When the client filter has a real selection (not -1), the join becomes a fragment built
        ' from _objectType, Empresa and the client selection, and the filter clause gets a
        ' matching condition.
        If Not Me.ClientFilter.Seleccionado(-1) Then
            strValorJoin = StringTable.GetString(-943578280) & _objectType & StringTable.GetString(-943578181) & Empresa & StringTable.GetString(-943584243) & Me.ClientFilter.FiltroSeleccionado(StringTable.GetString(-943578161)) & StringTable.GetString(-943584240)
            strJuntaFiltro = strJuntaFiltro & StringTable.GetString(-943578149)

        End If

        strJuntaFiltro = strJuntaFiltro & Me.DocumentFilter.FiltroSeleccionado(StringTable.GetString(-943563534))

        ' The replacement is applied after the document filter is appended, so it covers
        ' conditions from both the client and document filters.
        strJuntaFiltro = strJuntaFiltro.Replace(StringTable.GetString(-943584167), StringTable.GetString(-943584149))

        ' If no condition was added, the clause would still equal the base fragment alone, so it
        ' is dropped to add nothing to the query.
        If strJuntaFiltro = StringTable.GetString(-943583864) Then
            strJuntaFiltro = String.Empty
        End If

        ' Server time, not the local clock, is written into the query twice, so the result matches
        ' the database's notion of today.
        Dim datHoraServidor As Date = AppGlobals.Connection.HoraServidor()


        Dim strConsulta As String
        ' Fragments are concatenated in a fixed order. Each filter's FiltroSeleccionado receives
        ' the column name it must filter on, and an empty selection presumably contributes
        ' nothing. The grouping suffix strTableroControl must stay last.
        strConsulta = StringTable.GetString(-943562865) & strValorJoin & StringTable.GetString(-943564485) & strAFecha &
                        StringTable.GetString(-943564736) & Me.SalesmanFilter.FiltroSeleccionado(StringTable.GetString(-943564608)) &
                        Me.ProductFilter.FiltroSeleccionado(StringTable.GetString(-943566552)) & StringTable.GetString(-943566556) &
                        Me.BranchFilter.FiltroSeleccionado(StringTable.GetString(-943575282)) & Me.LineFilter.FiltroSeleccionado(StringTable.GetString(-943575270)) &
                        Me.ZoneFilter.FiltroSeleccionado(StringTable.GetString(-943575274)) & StringTable.GetString(-943564580) & AppGlobals.Functions.FechaMySQL(datHoraServidor, True) &
                        StringTable.GetString(-943566075) & AppGlobals.Functions.FechaMySQL(datHoraServidor, True) & StringTable.GetString(-943566038) & Empresa &
                        StringTable.GetString(-943671645) & Me._currentTitle & StringTable.GetString(-943619118) & strDeDescripcion &
                        StringTable.GetString(-943576688) & CByte(1) & StringTable.GetString(-943718069) &
                        Me.CurrencyFilter.FiltroSeleccionado(StringTable.GetString(-943564270)) & Me._printCommandList.FiltroSeleccionado(StringTable.GetString(-943578144)) &
                        strCampoFechaIndice & strJuntaFiltro & strTableroControl

        ' While the query runs, a one-step progress bar is shown and advanced once.
        SetFilterLayoutSuspended(1)
        AppGlobals.Functions.IniciarProgreso(1, True, 1, Me.FindForm())
        AppGlobals.Functions.MostrarMensajeAvance(StringTable.GetString(-943583660))
        AppGlobals.Functions.Avanzar()

        Using dtVentas As DataTable = AppGlobals.Connection.Consultar(strConsulta, True)

            AppGlobals.Functions.TerminarProgreso()
            ' The second progress bar has one step per 200 rows, and Avanzar is called on every
            ' 200th row. For 1,050 rows, Int(5.25) gives 5 steps and Avanzar fires at rows 200,
            ' 400, 600, 800 and 1000. With fewer than 200 rows the bar has 0 steps and is never
            ' advanced.
            AppGlobals.Functions.IniciarProgreso(1, True, Int(dtVentas.Rows.Count / 200), Me.FindForm())
            AppGlobals.Functions.MostrarMensajeAvance(StringTable.GetString(-943583621))

            Dim intDr As Integer = 0
            For Each dr In dtVentas.Rows
                intDr += 1
                If intDr Mod 200 = 0 Then AppGlobals.Functions.Avanzar()

                ' Clearing ocl ensures a row is never added to the group chosen for the previous
                ' row.
                ocl = Nothing

                Dim strPais As String = LicenseManager.DecodeCipherText(dr(StringTable.GetString(-943673070)))
                Dim strNombreEmpleado As String = String.Empty
                Dim strClaveEmpleado As String = String.Empty
                Dim strNombreCliente As String = String.Empty
                Dim strNombreArticulo As String = String.Empty
                Dim strAplicacionFecha As String = String.Empty
                Dim strNombreGrupo As String = String.Empty

                Dim lngIndiceArticulo As Long = 0
                Dim lngIndiceGrupo As Long = 0
                Dim strClaveGrupoCliente As String = String.Empty
                Dim strGrupoCliente As String = String.Empty
                Dim strGrupoArticulo As String = String.Empty
                Dim strCuenta As String = String.Empty
                Dim strUsuarioModifica As String = String.Empty
                Dim strSubTipoObjeto As String = AppGlobals.Variables.MostrarSubTipoObjeto(dr(StringTable.GetString(-943714562)))
                Dim strConsignacion As String = String.Empty

                Dim bytTieneFechaPago As Byte = 0

                Dim datFechaPago As Date
                Dim decRetencionIVA As Decimal = 0


                ' Employee name and key are set only when the employee column has a value.
                ' Otherwise both stay empty, and type 4 groups such rows under the empty name.
                If Not dr.IsNull(StringTable.GetString(-943583576)) Then
                    strNombreEmpleado = LicenseManager.DecodeCipherText(dr(StringTable.GetString(-943583576)))
                    strClaveEmpleado = dr(StringTable.GetString(-943564242))
                End If

                ' Without a customer name, the object-type text is shown instead, so customer
                ' grouping never has a null key.
                If Not dr.IsNull(StringTable.GetString(-943716088)) Then
                    strNombreCliente = dr(StringTable.GetString(-943716088))
                Else
                    strNombreCliente = AppGlobals.Variables.MostrarTipoObjeto(dr(StringTable.GetString(-943717850)))
                End If

                If Not dr.IsNull(StringTable.GetString(-943621228)) Then
                    strNombreArticulo = dr(StringTable.GetString(-943621228))
                    lngIndiceArticulo = dr(StringTable.GetString(-943576629))
                End If

                ' The group key is the item name, a separator and the group value. The same group
                ' value under two different items therefore forms two separate groups.
                If Not dr.IsNull(StringTable.GetString(-943563537)) Then
                    strNombreGrupo = strNombreArticulo & StringTable.GetString(-943711179) & CStr(dr(StringTable.GetString(-943563537)))
                    lngIndiceGrupo = dr(StringTable.GetString(-943564235))
                End If

                ' Presence is tested on one column, but the key and name are read from two others.
                ' Both stay empty when the tested column is null.
                If Not dr.IsNull(StringTable.GetString(-943634680)) Then
                    strClaveGrupoCliente = dr(StringTable.GetString(-943635228))
                    strGrupoCliente = dr(StringTable.GetString(-943634680))
                End If

                ' As above, the null test and the value read use different columns.
                If Not dr.IsNull(StringTable.GetString(-943715930)) Then
                    strGrupoArticulo = dr(StringTable.GetString(-943715882))
                End If

                If Not dr.IsNull(StringTable.GetString(-943562996)) Then
                    strConsignacion = dr(StringTable.GetString(-943562996))
                End If

                If Not dr.IsNull(StringTable.GetString(-943692250)) Then
                    strCuenta = dr(StringTable.GetString(-943692250))
                End If

                If Not dr.IsNull(StringTable.GetString(-943692287)) Then
                    strUsuarioModifica = dr(StringTable.GetString(-943692287))
                End If

                strAplicacionFecha = AppGlobals.Variables.MostrarSistema(StringTable.GetString(-943563700), CByte(dr(StringTable.GetString(-943563534))))

                ' The payment date comes from the first column, or else from the second.
                ' bytTieneFechaPago records whether either one was found, so the payment-date cell
                ' is written only then.
                If Not dr.IsNull(StringTable.GetString(-943566304)) Then
                    datFechaPago = dr(StringTable.GetString(-943566304))
                    bytTieneFechaPago = 1
                ElseIf Not dr.IsNull(StringTable.GetString(-943566283)) Then
                    datFechaPago = dr(StringTable.GetString(-943566283))
                    bytTieneFechaPago = 1
                End If


                ' When the row carries a complement string that includes retentions, the retention
                ' entry matching this row's item value is looked up. Its RetencionIVA is
                ' subtracted from the amount in both the detail cell and the group total. For
                ' example, an amount of 1,160 with a retention of 160 shows as 1,000.
                If Not dr.IsNull(StringTable.GetString(-943714704)) AndAlso CStr(dr(StringTable.GetString(-943714704))).Length > 0 Then


                    Dim cptObjeto As clsTipoComplemento = clsTipoComplemento.ObtenerObjeto(CStr(dr(StringTable.GetString(-943714704))))

                    If cptObjeto IsNot Nothing AndAlso cptObjeto.ExisteTipoComplemento(dcTipoComplemento.Retenciones) Then
                        Dim ocpRet As clsComplementoRetencionIVA6 = Nothing
                        ocpRet = clsComplementoRetencionIVA6.ObtenerObjeto(cptObjeto.ObtenerCadenaComplemento(dcTipoComplemento.Retenciones))
                        If ocpRet IsNot Nothing Then
                            Dim dpr As clsComplementoRetencionIVA6.clsPartidaRetencion = ocpRet.BuscarPartida(CStr(dr(StringTable.GetString(-943673015))))
                            If dpr IsNot Nothing Then
                                decRetencionIVA = dpr.RetencionIVA
                            End If
                        End If
                    End If
                End If


                ' This chooses the group key and its label. They can differ: type 3 keys on the
                ' Fecha format but shows FechaTexto, and type 5 keys on the code joined to the
                ' country with no separator but shows them with a separator.
                Select Case intTipoIndice

                    Case 1
                        ocl = CreateTotalFilter(StringTable.GetString(-943586371), AppGlobals.Variables.MostrarSistema(StringTable.GetString(-943710376), 36))
                    Case 2
                        ocl = CreateTotalFilter(strNombreCliente, strNombreCliente)

                    Case 3
                        ocl = CreateTotalFilter(AppGlobals.Functions.Formato(dr(StringTable.GetString(-943706937)), tvTipoCampo.Fecha, 0, True, False), AppGlobals.Functions.Formato(dr(StringTable.GetString(-943706937)), tvTipoCampo.FechaTexto, 0, True, False))
                    Case 4
                        ocl = CreateTotalFilter(strNombreEmpleado, strNombreEmpleado)
                    Case 5
                        ocl = CreateTotalFilter(CStr(dr(StringTable.GetString(-943697091))) & strPais, CStr(dr(StringTable.GetString(-943697091))) & StringTable.GetString(-943711179) & strPais)
                    Case 6
                        ocl = CreateTotalFilter(strNombreArticulo, strNombreArticulo)
                    Case 7
                        ocl = CreateTotalFilter(strNombreGrupo, strNombreGrupo)
                    Case 9
                        ' For type 9, the raw numeric value is the key and its system text is the
                        ' label.
                        ocl = CreateTotalFilter(CStr(dr(StringTable.GetString(-943563534))), strAplicacionFecha)
                    Case 10

                        ' For type 10, the key is the month number followed by the year with no
                        ' separator, and the label uses a StringTable format pattern.
                        ocl = Me.CreateTotalFilter(CStr(CDate(dr(StringTable.GetString(-943706937))).Month) & CStr(CDate(dr(StringTable.GetString(-943706937))).Year), Format(CDate(dr(StringTable.GetString(-943706937))), StringTable.GetString(-943583559)))
                    Case 11
                        ocl = CreateTotalFilter(CStr(dr(StringTable.GetString(-943673015))), CStr(dr(StringTable.GetString(-943673015))))
                    Case 12
                        ocl = CreateTotalFilter(strClaveGrupoCliente, strGrupoCliente)
                    Case 13
                        ocl = CreateTotalFilter(strSubTipoObjeto, strSubTipoObjeto)
                    Case 14
                        ocl = CreateTotalFilter(strGrupoArticulo, strGrupoArticulo)
                    Case 15
                        ocl = CreateTotalFilter(strConsignacion, strConsignacion)
                End Select

                ' A new line is appended to the chosen group's grid, and every write below targets
                ' that last row.
                ocl.Filtro.RowCount += 1
                With ocl.Filtro.Rows(ocl.Filtro.Rows.Count - 1).Cells
                    ' The first cell joins two source values and appends a marker only when the
                    ' flag column equals 1. Its Tag keeps a numeric id.
                    .Item(StringTable.GetString(-943705958)).Value = CStr(dr(StringTable.GetString(-943715989))) & CStr(dr(StringTable.GetString(-943715995))) & CStr(IIf(CByte(dr(StringTable.GetString(-943704759))) = 1, StringTable.GetString(-943577056), String.Empty))
                    .Item(StringTable.GetString(-943705958)).Tag = CLng(dr(StringTable.GetString(-943577027)))
                    .Item(StringTable.GetString(-943697091)).Value = dr(StringTable.GetString(-943697091))
                    .Item(StringTable.GetString(-943697091)).Tag = 1
                    .Item(StringTable.GetString(-943673070)).Value = strPais
                    .Item(StringTable.GetString(-943673070)).Tag = CLng(dr(StringTable.GetString(-943616018)))

                    .Item(StringTable.GetString(-943705597)).Value = LicenseManager.DecodeCipherText(dr(StringTable.GetString(-943705597)))

                    .Item(StringTable.GetString(-943673015)).Value = dr(StringTable.GetString(-943673015))
                    .Item(StringTable.GetString(-943672996)).Value = dr(StringTable.GetString(-943672996))
                    .Item(StringTable.GetString(-943672996)).Tag = lngIndiceArticulo

                    .Item(StringTable.GetString(-943577021)).Value = strSubTipoObjeto
                    .Item(StringTable.GetString(-943716088)).Value = strNombreCliente
                    .Item(StringTable.GetString(-943716088)).Tag = CLng(dr(StringTable.GetString(-943717850)))
                    .Item(StringTable.GetString(-943705962)).Value = dr(StringTable.GetString(-943706937))
                    .Item(StringTable.GetString(-943668478)).Value = strClaveGrupoCliente
                    .Item(StringTable.GetString(-943702986)).Value = dr(StringTable.GetString(-943702986))
                    ' This cell is filled only when the flag column is 1 and is left untouched
                    ' otherwise.
                    If CByte(dr(StringTable.GetString(-943700917))) = 1 Then
                        .Item(StringTable.GetString(-943596994)).Value = dr(StringTable.GetString(-943621123))
                    End If

                    .Item(StringTable.GetString(-943564194)).Value = strAplicacionFecha
                    .Item(StringTable.GetString(-943702912)).Value = CDec(dr(StringTable.GetString(-943702912)))
                    .Item(StringTable.GetString(-943678907)).Value = CDec(dr(StringTable.GetString(-943678907)))
                    .Item(StringTable.GetString(-943705313)).Value = CDec(dr(StringTable.GetString(-943705313)))
                    .Item(StringTable.GetString(-943564177)).Value = CDec(dr(StringTable.GetString(-943564162)))
                    ' The retention found above is subtracted here. The same subtraction is
                    ' repeated in the group total so the two stay consistent.
                    .Item(StringTable.GetString(-943711212)).Value = CDec(dr(StringTable.GetString(-943711212))) - decRetencionIVA
                    .Item(StringTable.GetString(-943705462)).Value = CStr(dr(StringTable.GetString(-943717840)))
                    .Item(StringTable.GetString(-943715882)).Value = strGrupoArticulo


                    ' There is one tax column per entry in _taxes. Both the grid column and the
                    ' source column are named from a prefix followed by impuesto.Numero.
                    For Each impuesto As celImpuesto In _taxes
                        ' The row's tax is added to whatever the new cell already holds.
                        .Item(StringTable.GetString(-943707745) & impuesto.Numero).Value = CDec(.Item(StringTable.GetString(-943707745) & impuesto.Numero).Value) + _
                                                                CDec(dr(StringTable.GetString(-943577006) & impuesto.Numero))
                    Next

                    ' These extra cells are filled only on connections where SerieEspecial is set.
                    If AppGlobals.Connection.SerieEspecial Then
                        .Item(StringTable.GetString(-943704674)).Value = strCuenta
                        .Item(StringTable.GetString(-943704707)).Value = strUsuarioModifica

                        .Item(StringTable.GetString(-943704707)).Tag = CLng(dr(StringTable.GetString(-943652213)))

                        If bytTieneFechaPago = 1 Then .Item(StringTable.GetString(-943643515)).Value = datFechaPago

                    End If

                    ' Customer reports get employee, group and margin cells. The margin is one
                    ' amount minus another, and its percentage is computed only when both the
                    ' margin and the base are positive. For example, base 200 and cost 150 give a
                    ' margin of 50 and 25 percent; a negative margin shows 0.
                    If _objectType = dcTipoObjeto.Cliente Then
                        .Item(StringTable.GetString(-943564136)).Value = strNombreEmpleado

                        .Item(StringTable.GetString(-943564242)).Value = strClaveEmpleado
                        .Item(StringTable.GetString(-943564113)).Value = CDec(dr(StringTable.GetString(-943564113)))
                        .Item(StringTable.GetString(-943563537)).Value = dr(StringTable.GetString(-943563537))
                        .Item(StringTable.GetString(-943563537)).Tag = lngIndiceGrupo
                        .Item(StringTable.GetString(-943563622)).Value = CDec(dr(StringTable.GetString(-943564113))) - CDec(dr(StringTable.GetString(-943678907)))

                        If CDec(.Item(StringTable.GetString(-943563622)).Value) > 0 And CDec(dr(StringTable.GetString(-943564113))) > 0 Then
                            .Item(StringTable.GetString(-943563607)).Value = CDec(.Item(StringTable.GetString(-943563622)).Value) / CDec(dr(StringTable.GetString(-943564113))) * 100
                        Else
                            .Item(StringTable.GetString(-943563607)).Value = CDec(0)
                        End If


                        ' These cells are filled only when the flag column is above 0, and the
                        ' flag is kept as the Tag.
                        If CByte(dr(StringTable.GetString(-943564100))) > 0 Then

                            .Item(StringTable.GetString(-943564095)).Value = dr(StringTable.GetString(-943564095))
                            .Item(StringTable.GetString(-943564066)).Value = dr(StringTable.GetString(-943564066))
                            .Item(StringTable.GetString(-943564066)).Tag = CByte(dr(StringTable.GetString(-943564100)))


                        End If
                    End If

                End With


                ' The group's summary line accumulates the same amounts as the detail line,
                ' including the retention-adjusted one. The percentage is not summed here; it is
                ' recomputed at the end.
                With ocl.Linea.Cells
                    .Item(StringTable.GetString(-943702912)).Value = CDec(.Item(StringTable.GetString(-943702912)).Value) + CDec(dr(StringTable.GetString(-943702912)))

                    .Item(StringTable.GetString(-943678907)).Value = CDec(.Item(StringTable.GetString(-943678907)).Value) + CDec(dr(StringTable.GetString(-943678907)))
                    .Item(StringTable.GetString(-943705313)).Value = CDec(.Item(StringTable.GetString(-943705313)).Value) + CDec(dr(StringTable.GetString(-943705313)))
                    .Item(StringTable.GetString(-943711212)).Value = CDec(.Item(StringTable.GetString(-943711212)).Value) + (CDec(dr(StringTable.GetString(-943711212))) - decRetencionIVA)
                    For Each impuesto As celImpuesto In _taxes
                        .Item(StringTable.GetString(-943707745) & impuesto.Numero).Value = CDec(.Item(StringTable.GetString(-943707745) & impuesto.Numero).Value) + _
                                                                CDec(dr(StringTable.GetString(-943577006) & impuesto.Numero))
                    Next
                    If _objectType = dcTipoObjeto.Cliente Then
                        .Item(StringTable.GetString(-943564113)).Value = CDec(.Item(StringTable.GetString(-943564113)).Value) + CDec(dr(StringTable.GetString(-943564113)))
                        .Item(StringTable.GetString(-943563622)).Value = CDec(.Item(StringTable.GetString(-943563622)).Value) + (CDec(dr(StringTable.GetString(-943564113))) - CDec(dr(StringTable.GetString(-943678907))))
                        .Item(StringTable.GetString(-943564095)).Value = CDec(.Item(StringTable.GetString(-943564095)).Value) + CDec(dr(StringTable.GetString(-943564095)))
                    End If
                End With


                ' The detail row's Tag keeps a numeric id from the source row.
                ocl.Filtro.Rows(ocl.Filtro.RowCount - 1).Tag = CLng(dr(StringTable.GetString(-943717056)))
            Next
            AppGlobals.Functions.TerminarProgreso()
        End Using

        ' Once every row is loaded, the groups are cleaned with False and the summary lines are
        ' added. Total rows are built for every type except 1, which has a single group.
        RemoveTotalFilters(False)
        AddSummaryLines()

        If intTipoIndice <> 1 Then
            Me.BuildTotalRows()
        End If

        ' Percentages cannot be summed, so they are recomputed on every sales-grid row from that
        ' row's summed margin and base. Two rows with margins 50 and 30 over bases 200 and 100
        ' give 80 / 300 * 100 = 26.67, not 25 + 30. Val guards against empty cells.
        If _objectType = dcTipoObjeto.Cliente Then
            For Each drfiltro As DataGridViewRow In Me.GetGridVentas().Rows

                With drfiltro.Cells
                    If CDec(Val(.Item(StringTable.GetString(-943706549)).Value)) > 0 Then
                        .Item(StringTable.GetString(-943563607)).Value = CDec(Val(.Item(StringTable.GetString(-943563622)).Value)) / CDec(Val(.Item(StringTable.GetString(-943706549)).Value)) * 100
                    Else
                        .Item(StringTable.GetString(-943563607)).Value = CDec(0)
                    End If
                End With

            Next
        End If

        ' The layout suspended at the start of loading is resumed here.
        SetFilterLayoutSuspended(2)


    End Sub
End Class
