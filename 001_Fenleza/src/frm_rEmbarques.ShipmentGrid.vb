Imports DrataLor.Estructuras
Partial Public Class frm_rEmbarques
    Inherits frmDatos
    ''' <summary>
    ''' Rebuilds the shipments report. It reads the filters and runs one query for the date range.
    ''' Each record goes into a tab by the chosen option, and lead time and delay are added up in
    ''' business hours. It then derives averages per row and formats the time columns for display.
    ''' </summary>
    Private Sub RefreshShipmentGrid()
        'Solo verifica los datos de filtro y hace llamado a carga de tablas para el reporte
        HideControlPanels(True)

        Dim dbRow As DataRow
        Dim strDatos() As String
        Dim dgvrCeldss As DataGridViewCellCollection
        Dim objTipOp As dcTipoObjeto
        Dim strTemp As String
        Dim objTFiltro As celTotalFiltro
        Dim objTGlobal As celTotalFiltro
        Dim intTmp As Integer

        Dim intOpcion As Integer              'Permite saber que opcion se selecciono para el reporte
        Dim intAgrupador As Integer

        Dim dgvrCels As DataGridViewCellCollection
        Dim bytQueTmp As Byte

        Dim strTmpD As String

        Dim dgvrCeldas As DataGridViewCellCollection
        Dim lonTotalAtraso As Long
        Dim dgvrFila As DataGridViewCellCollection
        Dim decPrecioU As Decimal
        Dim dgvrFilaTmp As DataGridViewRow
        Dim strSQLv As String
        Dim strSQLvD As String
        Dim strSQL58 As String
        Dim strSQLsurt As String
        Dim strSQL60 As String
        Dim strSQL65 As String
        Dim dtmFR As Date
        Dim strSQL69 As String
        Dim strSQLr As String
        Dim strSQLs As String
        Dim dtmFT As Date
        Dim strTR As String
        Dim strAgrupDato As String
        Dim lonFolio As Long
        Dim strFolio As String
        Dim strCerrado As String

        Dim strTmpC As String
        Dim strTmpD7 As String
        Dim strTmpD10 As String

        Dim lngValor3 As Long
        Dim strSerie As String
        Dim strPaquete As String

        Dim lonTmpR As Long
        Dim lonTmpS As Long
        Dim strDiasTmp As String
        Dim strDiasTmpD As String
        Dim strDias As Decimal
        Dim strImporteP As Decimal
        Dim strImporte As String
        Dim strPendiente As Decimal
        Dim strSerieP As String
        Dim strPaqueteP As String
        Dim strPaqueteSerie As String
        Dim strTmpP As String
        'Contiene  lo que se selecciono en el combo
        intOpcion = _reportProfile.LeerValor(StringTable.GetString(-943585778), 1)
        intAgrupador = _reportProfile.LeerValor(StringTable.GetString(-943585393), 1)
        objTipOp = _reportProfile.LeerValor(StringTable.GetString(-943672299), dcTipoObjeto.tvCuentasCobrar)

        'Se verifica si  el filtro de fechas y opciones han cambiado con respecto al anterior
        If _selectedCount <> intOpcion Or _startDate <> GetDateRangeControl().FechaIni Or _endDate <> GetDateRangeControl().FechaFin Or intAgrupador <> _reportIndex Or objTipOp <> _secondaryObjectTypeFilter Then
            'Se borra todo el reporte si es que se cambiaron los filtros modificadores de datos
            RemoveFilterTabs(True)
        End If
        'se Guarda nuevos valores de filtro modificadores de datos
        _selectedCount = intOpcion
        ' The current values are stored only after the comparison, so the next call compares
        ' against this run.
        _startDate = GetDateRangeControl().FechaIni
        _endDate = GetDateRangeControl().FechaFin
        _selectedCount = intOpcion
        _reportIndex = intAgrupador
        _secondaryObjectTypeFilter = objTipOp

        'Si existe un botón global se reconstruirá el Total de filtro de acuerdo a los filtros de datos
        ResetAllFilters()

        ' Option 1 puts every row into a single tab at 346, so only the other options get the
        ' global total tab. The check at 595 must stay in step with this one.
        If intOpcion <> 1 Then
            'Se pobla el total global inicial para todas las sucursales
            EnsureFilterTab(StringTable.GetString(-943586312), AppGlobals.Variables.MostrarSistema(StringTable.GetString(-943710376), 54), objTipOp)

        End If


        'En el caso de los reportes de embarques pendientes y embarques de avanses se hace una consulta para saber
        'que embarques ya se revisaron, de tal forma que el reporte estará actualizando los embarques ya revisados
        Select Case intOpcion
            ' Options 3, 4 and 8 create their tabs from a separate query before the main one. They
            ' also pass each value to EnsureFilterTab, even if no row in the date range falls
            ' under it.
            Case 3, 4, 8
                strTemp = String.Empty
                Select Case intOpcion
                    Case 3
                        strTemp = StringTable.GetString(-943579050)
                    Case 4
                        strTemp = StringTable.GetString(-943558056)
                    Case 8
                        strTemp = StringTable.GetString(-943658445)
                End Select

                Using dtEmbOC = AppGlobals.Connection.Consultar(StringTable.GetString(-943586776) & Empresa & StringTable.GetString(-943619118) & strTemp, True)
                    strDatos = New String() {}
                    For Each dtDato As DataRow In dtEmbOC.Rows
                        ' The array grows by one element per row, so n rows cause n resizes.
                        ReDim Preserve strDatos(strDatos.Length)
                        strDatos(strDatos.Length - 1) = LicenseManager.DecodeCipherText(dtDato(StringTable.GetString(-943717035)))
                    Next
                    ' Array.Sort on strings uses the current culture's comparison. The tabs are
                    ' passed to EnsureFilterTab in that order.
                    Array.Sort(strDatos)
                    For Each strLinea As String In strDatos
                        objTFiltro = EnsureFilterTab(strLinea, strLinea, objTipOp)

                        objTFiltro.Revisado = False
                    Next
                End Using


        End Select
        strTemp = StringTable.GetString(-943586752)
        ' Options 1, 2 and 7 add nothing between the base fragment and the closing fragment at
        ' 153.
        Select Case intOpcion
            Case 2
                'Por Cuentas de cobrar
            Case 3
                strTemp &= StringTable.GetString(-943578974)
            Case 4
                strTemp &= StringTable.GetString(-943555325)
            Case 5
                strTemp &= StringTable.GetString(-943586685)
            Case 6
                strTemp &= StringTable.GetString(-943621228)
            Case 8
                strTemp &= StringTable.GetString(-943578935)
            Case 9
                strTemp &= StringTable.GetString(-943555285)
            Case 10
                strTemp &= StringTable.GetString(-943576558)
            Case 11
                strTemp &= StringTable.GetString(-943555289)
            Case 12
                strTemp &= StringTable.GetString(-943555235)
        End Select
        strTemp &= StringTable.GetString(-943578294)
        'Aqui se hace relasignación de datfos a variables
        strTemp = strTemp.Replace(StringTable.GetString(-943583879), StringTable.GetString(-943586752))
        strSQL69 = StringTable.GetString(-943615553) & CStr(objTipOp) & StringTable.GetString(-943695351)

        ' The business-hours data is built once per run and reused by every CalcularHorarioHabil
        ' call in the loop. It is paired with TerminarHorariosHabil at 621.
        Dim objBanderas As Microsoft.VisualBasic.Collection = AppGlobals.Functions.IniciarHorariosHabil(AppGlobals.Connection, Empresa, dcTipoObjeto.tvSucursal, 0)
        strTR = String.Empty



        ' strTR stays empty for object types other than these three.
        Select Case objTipOp
            Case dcTipoObjeto.tvCuentasCobrar, dcTipoObjeto.dvDevoluciones
                strTR = StringTable.GetString(-943555222)
            Case dcTipoObjeto.tvPaquete
                strTR = StringTable.GetString(-943555207)
        End Select

        strSQLsurt = StringTable.GetString(-943718069)
        strSQLv = StringTable.GetString(-943718069)
        strSQLr = StringTable.GetString(-943583864)
        ' Grouping 2 adds a condition on the customer selected in GetCustomerCodeControl.
        If intAgrupador = 2 Then
            strSQLv = StringTable.GetString(-943691163) & GetCustomerCodeControl().IndiceCliente & StringTable.GetString(-943718069)
        End If
        ' Only when Seleccionado(-1) is False are strSQLsurt and the strSQLr addition built.
        ' Otherwise both keep their starting values.
        If _commandListH.Seleccionado(-1) = False Then
            strSQLsurt = StringTable.GetString(-943578280) & _objectType & StringTable.GetString(-943578181) & Empresa & StringTable.GetString(-943584243) & _commandListH.FiltroSeleccionado(StringTable.GetString(-943578161)) & StringTable.GetString(-943584240)
            strSQLr &= StringTable.GetString(-943578149)
        End If
        strSQLr = strSQLr.Replace(StringTable.GetString(-943584167), StringTable.GetString(-943584149))
        ' If strSQLr is still its starting fragment after the Replace, no extra condition was
        ' added, so it is emptied and nothing is appended.
        If strSQLr = StringTable.GetString(-943583864) Then strSQLr = String.Empty

        'Se verifica si el reporte se limita a ver solo las sucursales de un personal
        strSQLvD = String.Empty
        ' With ReportCode 0 the three list filters apply. Otherwise the query is limited by the
        ' current user's IndicePersonal, which is inserted three times.
        If ReportCode = 0 Then
            strSQLvD = _commandListD.FiltroSeleccionado(StringTable.GetString(-943578144)) & _commandListB.FiltroSeleccionado(StringTable.GetString(-943555211)) & _clientList.FiltroSeleccionado(StringTable.GetString(-943578116))
        Else
            strSQLvD = StringTable.GetString(-943578616) & LicenseManager.CurrentUser.IndicePersonal(Empresa) & StringTable.GetString(-943555199) & LicenseManager.CurrentUser.IndicePersonal(Empresa) & StringTable.GetString(-943578593) & LicenseManager.CurrentUser.IndicePersonal(Empresa) & StringTable.GetString(-943584243)
        End If


        'Esta variable contiene los acrónimos de las tablas que se van a ligar
        strSQL65 = String.Empty
        strSQL60 = String.Empty
        strSQL58 = String.Empty
        ' Each object type picks its own table fragments. Devoluciones sets only strSQL60, and any
        ' other type leaves all three empty.
        Select Case objTipOp
            Case dcTipoObjeto.tvCuentasCobrar
                strSQL60 = StringTable.GetString(-943555182)
                strSQL65 = StringTable.GetString(-943555093)
                strSQL58 = String.Empty
            Case dcTipoObjeto.tvPaquete
                strSQL60 = StringTable.GetString(-943555097)
                strSQL65 = StringTable.GetString(-943555524)
                strSQL58 = StringTable.GetString(-943555507)
            Case dcTipoObjeto.dvDevoluciones
                strSQL60 = StringTable.GetString(-943555454)
        End Select
        ' The enum values are joined with "&", which turns them into their numeric text. Dates go
        ' through FechaMySQL. The pieces must stay in this order because each fragment closes the
        ' one before it.
        strSQLs = StringTable.GetString(-943555385) & strSQLsurt & StringTable.GetString(-943554617) & strSQL65 & StringTable.GetString(-943556254) & strTR & StringTable.GetString(-943556565) & _commandListG.FiltroSeleccionado(StringTable.GetString(-943566552)) & strTR & StringTable.GetString(-943556521) & _commandListE.FiltroSeleccionado(StringTable.GetString(-943575282)) & StringTable.GetString(-943556459) & dcTipoObjeto.tvCuentasCobrar & StringTable.GetString(-943555701) & dcTipoObjetoRelacion.deSurtidoBI & StringTable.GetString(-943556094) & dcTipoObjetoRelacion.deSurtidoFA & StringTable.GetString(-943556013) & dcTipoObjetoRelacion.daFacturacion & StringTable.GetString(-943718069) & strSQL58 & StringTable.GetString(-943555936) & strSQL65 & StringTable.GetString(-943555867) & strSQL60 & StringTable.GetString(-943561419) & Empresa & StringTable.GetString(-943671645) & strSQL69 & StringTable.GetString(-943583985) & AppGlobals.Functions.FechaMySQL(GetDateRangeControl().FechaIni, True) & StringTable.GetString(-943619118) & AppGlobals.Functions.FechaMySQL(GetDateRangeControl().FechaFin, True) & StringTable.GetString(-943584243) & strSQLvD & strSQLv & strSQLr & strTemp
        ' Paired with SetTabsLayout(2) at the end of the method.
        SetTabsLayout(1)
        ' The first progress bar has a single step that covers the main query. It is ended once
        ' the query returns, and a second bar takes its place.
        AppGlobals.Functions.IniciarProgreso(1, True, 1, Me.FindForm)
        AppGlobals.Functions.MostrarMensajeAvance(StringTable.GetString(-943583660))
        AppGlobals.Functions.Avanzar()
        Using objDatos = AppGlobals.Connection.Consultar(strSQLs, True)

            AppGlobals.Functions.TerminarProgreso()
            ' The second progress bar gets one step per 200 rows, e.g. 1,050 rows give Int(5.25) =
            ' 5 steps. It advances at rows 200, 400, 600, 800 and 1000. With fewer than 200 rows
            ' the maximum is 0 and Avanzar is never called.
            AppGlobals.Functions.IniciarProgreso(1, True, Int(objDatos.Rows.Count / 200), Me.FindForm)
            AppGlobals.Functions.MostrarMensajeAvance(StringTable.GetString(-943583621))
            intTmp = 0
            'Se comenzarán a obtener cada uno de los datos
            'Este gran ciclo se ocupa para la obtención de datos
            For Each dbRow In objDatos.Rows
                intTmp += 1
                If intTmp Mod 200 = 0 Then
                    'Con esta pequeña validación se evita el estar avanzando constantemente en la barra de avance
                    AppGlobals.Functions.Avanzar()
                End If
                objTFiltro = Nothing
                'Se obtiene el numero de embarque  que servirá para identificar el paquete
                strFolio = LicenseManager.DecodeCipherText(dbRow(StringTable.GetString(-943673070)))
                strDiasTmpD = String.Empty
                strSerie = String.Empty
                strImporte = String.Empty
                strPaquete = String.Empty
                strDiasTmp = String.Empty
                strCerrado = String.Empty
                strImporteP = 0
                strPendiente = 0
                decPrecioU = 0
                strDias = 0
                'Se obtiene el agrupador
                strTmpD10 = AppGlobals.Variables.MostrarSubTipoObjeto(dbRow(StringTable.GetString(-943714562)))

                ' The stored value is shifted by 2 before the lookup, e.g. a stored 0 reads entry
                ' 2.
                strTmpD = AppGlobals.Variables.MostrarEstadoSurtido(CInt(dbRow(StringTable.GetString(-943561381))) + 2)
                strAgrupDato = String.Empty

                dtmFT = Nothing
                dtmFR = Nothing
                strTmpC = String.Empty
                lonTmpR = 0
                lonFolio = 0
                lonTotalAtraso = 0
                bytQueTmp = 0
                strPaqueteP = String.Empty
                strTmpP = String.Empty
                strSerieP = String.Empty
                strPaqueteSerie = String.Empty
                lngValor3 = 0

                ' A null column leaves an empty string. For options 3, 4 and 8, all such rows then
                ' go under a tab whose key is empty.
                If dbRow.IsNull(StringTable.GetString(-943578974)) = False Then strSerie = LicenseManager.DecodeCipherText(dbRow(StringTable.GetString(-943578974)))
                If dbRow.IsNull(StringTable.GetString(-943555325)) = False Then strImporte = LicenseManager.DecodeCipherText(dbRow(StringTable.GetString(-943555325)))
                If dbRow.IsNull(StringTable.GetString(-943578935)) = False Then strPaquete = LicenseManager.DecodeCipherText(dbRow(StringTable.GetString(-943578935)))

                If dbRow.IsNull(StringTable.GetString(-943621228)) = False Then strDiasTmp = dbRow(StringTable.GetString(-943621228))
                ' The fallback column is read without a null check, so it must hold a value
                ' whenever the first column is null. A DBNull cannot be assigned to a Decimal.
                If dbRow.IsNull(StringTable.GetString(-943711212)) = False Then
                    strDias = dbRow(StringTable.GetString(-943711212))
                Else
                    strDias = dbRow(StringTable.GetString(-943715327))
                End If
                ' Same rule as above: the fallback amount column must not be null when the first
                ' one is.
                If dbRow.IsNull(StringTable.GetString(-943702912)) = False Then
                    strImporteP = CDec(dbRow(StringTable.GetString(-943702912)))
                Else
                    strImporteP = CDec(dbRow(StringTable.GetString(-943714825)))
                End If
                If dbRow.IsNull(StringTable.GetString(-943678907)) = False Then
                    strPendiente = dbRow(StringTable.GetString(-943678907))
                Else
                    ' Nothing assigned to a Decimal is 0, so a null pending amount adds 0 to the
                    ' sums.
                    strPendiente = Nothing
                End If
                If dbRow.IsNull(StringTable.GetString(-943631203)) = False Then
                    strDiasTmpD = LicenseManager.DecodeCipherText(dbRow(StringTable.GetString(-943631203)))
                Else
                    ' A null value falls back to the system text with index 28.
                    strDiasTmpD = AppGlobals.Variables.MostrarSistema(StringTable.GetString(-943710376), 28)
                End If
                ' Option 11 groups by this point-of-sale name.
                strAgrupDato = strDiasTmpD

                If dbRow.IsNull(StringTable.GetString(-943716088)) = False Then strCerrado = dbRow(StringTable.GetString(-943716088))
                If dbRow.IsNull(StringTable.GetString(-943680899)) = False Then strPaqueteP = dbRow(StringTable.GetString(-943680899))
                If dbRow.IsNull(StringTable.GetString(-943561387)) = False Then strTmpP = LicenseManager.DecodeCipherText(dbRow(StringTable.GetString(-943561387)))
                If dbRow.IsNull(StringTable.GetString(-943692250)) = False Then strSerieP = dbRow(StringTable.GetString(-943692250))
                If dbRow.IsNull(StringTable.GetString(-943692287)) = False Then
                    strPaqueteSerie = dbRow(StringTable.GetString(-943692287))
                    lngValor3 = dbRow(StringTable.GetString(-943561371))
                End If

                ' The three relation slots are tried in order and the first match wins. Each one
                ' needs the type to be tvEmbarque and its own flag to differ from 1. bytQueTmp = 1
                ' records that a shipment was linked.
                Select Case objTipOp
                    Case dcTipoObjeto.tvCuentasCobrar, dcTipoObjeto.tvPaquete
                        'Se obtiene el embarque relaiconado
                        If dbRow.IsNull(StringTable.GetString(-943561331)) = False AndAlso CInt(dbRow(StringTable.GetString(-943561331))) = dcTipoObjeto.tvEmbarque AndAlso CByte(dbRow(StringTable.GetString(-943561319))) <> 1 Then
                            'Aquí lee las variables para el embarque directamente seleccionado
                            dtmFT = dbRow(StringTable.GetString(-943561298))
                            lonTmpR = dbRow(StringTable.GetString(-943561283))
                            strTmpC = dbRow(StringTable.GetString(-943561269))
                            bytQueTmp = 1
                        ElseIf dbRow.IsNull(StringTable.GetString(-943561274)) = False AndAlso CInt(dbRow(StringTable.GetString(-943561274))) = dcTipoObjeto.tvEmbarque AndAlso CByte(dbRow(StringTable.GetString(-943561262))) <> 1 Then
                            'Aquí lee las variables para el embarque directamente seleccionado en caso de que se haya seleccionado antes un paquete o codigo
                            dtmFT = dbRow(StringTable.GetString(-943561221))
                            lonTmpR = dbRow(StringTable.GetString(-943561226))
                            strTmpC = dbRow(StringTable.GetString(-943561724))
                            If CByte(dbRow(StringTable.GetString(-943561262))) <> 1 Then
                                bytQueTmp = 1
                            End If
                        ElseIf dbRow.IsNull(StringTable.GetString(-943561709)) = False AndAlso CInt(dbRow(StringTable.GetString(-943561709))) = dcTipoObjeto.tvEmbarque AndAlso CByte(dbRow(StringTable.GetString(-943561681))) <> 1 Then
                            'Aquí determina si la factura pertenece a un embarque, si la factura no tiene embarque no ejecutará la instrucción
                            dtmFT = dbRow(StringTable.GetString(-943561676))
                            lonTmpR = dbRow(StringTable.GetString(-943561661))
                            strTmpC = dbRow(StringTable.GetString(-943561647))
                            If CByte(dbRow(StringTable.GetString(-943561681))) <> 1 Then
                                bytQueTmp = 1
                            End If
                        End If
                End Select

                'Si se solicita ver las facturas que surtieron embarques de avanses, al embarque específico se le considera a la factura como surtidora
                If objTipOp = dcTipoObjeto.tvPaquete Then
                    'Se Obtiene facturación por embarque seleccionado y si no relacionado por facturación
                    If dbRow.IsNull(StringTable.GetString(-943561331)) = False AndAlso CInt(dbRow(StringTable.GetString(-943561331))) = dcTipoObjeto.tvCuentasCobrar AndAlso CByte(dbRow(StringTable.GetString(-943561319))) <> 1 Then
                        'Aquí lee las variables para el embarque directamente seleccionado
                        dtmFR = dbRow(StringTable.GetString(-943561298))
                        lonTmpS = dbRow(StringTable.GetString(-943561283))
                        strTmpD7 = dbRow(StringTable.GetString(-943561269))
                    ElseIf dbRow.IsNull(StringTable.GetString(-943561274)) = False AndAlso CInt(dbRow(StringTable.GetString(-943561274))) = dcTipoObjeto.tvCuentasCobrar AndAlso CByte(dbRow(StringTable.GetString(-943561262))) <> 1 Then
                        'Aquí lee las variables para el embarque directamente seleccionado en caso de que se haya seleccionado antes un paquete o codigo
                        dtmFR = dbRow(StringTable.GetString(-943561221))
                        lonTmpS = dbRow(StringTable.GetString(-943561226))
                        strTmpD7 = dbRow(StringTable.GetString(-943561724))
                    ElseIf dbRow.IsNull(StringTable.GetString(-943561709)) = False AndAlso CInt(dbRow(StringTable.GetString(-943561709))) = dcTipoObjeto.tvCuentasCobrar AndAlso CByte(dbRow(StringTable.GetString(-943561681))) <> 1 Then
                        'Aquí determina si la factura pertenece a un embarque, si la factura no tiene embarque no ejecutará la instrucción
                        dtmFR = dbRow(StringTable.GetString(-943561676))
                        lonTmpS = dbRow(StringTable.GetString(-943561661))
                        strTmpD7 = dbRow(StringTable.GetString(-943561647))
                    End If
                End If

                objTFiltro = Nothing
                Select Case intOpcion
                    Case 1
                        objTFiltro = EnsureFilterTab(StringTable.GetString(-943586371), AppGlobals.Variables.MostrarSistema(StringTable.GetString(-943710376), 36), objTipOp)
                        'Se obtiene de la tabla plana el total para cada categoria, linea y marca
                    Case 2
                        objTFiltro = EnsureFilterTab(AppGlobals.Functions.Formato(dbRow(StringTable.GetString(-943706937)), tvTipoCampo.Fecha, 0, True, False), AppGlobals.Functions.Formato(dbRow(StringTable.GetString(-943706937)), tvTipoCampo.Hora, 0, True, False), objTipOp)
                    Case 3
                        'Se obtiene de la tabla plana el total para cada embarque
                        objTFiltro = EnsureFilterTab(strSerie, strSerie, objTipOp)
                    Case 4
                        'Se obtiene de la tabla plana el total para cada Factura
                        objTFiltro = EnsureFilterTab(strImporte, strImporte, objTipOp)

                    Case 5
                        'Se obtiene de la tabla plana el total para cada Cliente
                        objTFiltro = EnsureFilterTab(CStr(dbRow(StringTable.GetString(-943697091))) & strFolio, CStr(dbRow(StringTable.GetString(-943697091))) & StringTable.GetString(-943711179) & strFolio, objTipOp)
                    Case 6
                        'Se obtiene de la tabla plana el total para cada codigo
                        objTFiltro = EnsureFilterTab(strDiasTmp, strDiasTmp, objTipOp)
                    Case 7
                        'Se obtiene de la tabla plana el total para cada mes y mes-año
                        objTFiltro = EnsureFilterTab(CStr(CDate(dbRow(StringTable.GetString(-943706937))).Month) & CStr(CDate(dbRow(StringTable.GetString(-943706937))).Year), _
                            Format(CDate(dbRow(StringTable.GetString(-943706937))), StringTable.GetString(-943583559)), objTipOp)
                    Case 8
                        'Se obtiene de la tabla plana el total para cada paquete
                        objTFiltro = EnsureFilterTab(strPaquete, strPaquete, objTipOp)
                    Case 9
                        'Se obtiene de la tabla plana el total para cada Estado de surtido
                        objTFiltro = EnsureFilterTab(strTmpD, strTmpD, objTipOp)
                    Case 10
                        'Se obtiene de la tabla plana el total para cada agrupador
                        objTFiltro = EnsureFilterTab(strTmpD10, strTmpD10, objTipOp)
                    Case 11
                        'Se obtiene de la tabla plana el total para cada punto de venta
                        objTFiltro = EnsureFilterTab(strAgrupDato, strAgrupDato, objTipOp)
                    Case 12
                        'Se obtiene de la tabla plana el total para cada serie cerrada
                        objTFiltro = EnsureFilterTab(strPaqueteP & strTmpP, strPaqueteP & StringTable.GetString(-943711179) & strTmpP, objTipOp)
                End Select

                dgvrFilaTmp = Nothing
                ' One grid row per distinct key, per tab. When the joins return the same key
                ' again, no new row is made, but the amounts below are still added to the existing
                ' row, once per occurrence.
                If objTFiltro.IDLinea.Contains(CStr(dbRow(StringTable.GetString(-943717056)))) = False Then
                    objTFiltro.Filtro.RowCount += 1
                    dgvrFilaTmp = objTFiltro.Filtro.Rows(objTFiltro.Filtro.Rows.Count - 1)
                    ' Stores the new row's index under the key, so it can be looked up for later
                    ' occurrences of the same key.
                    objTFiltro.IDLinea.Add(dgvrFilaTmp.Index, CStr(dbRow(StringTable.GetString(-943717056))))
                    dgvrCeldas = dgvrFilaTmp.Cells
                    ' The first column gets a marker appended when the flag is 1. Its Tag holds
                    ' the opposite, 1 when the flag isn't 1 and 0 when it is.
                    dgvrCeldas(StringTable.GetString(-943705958)).Value = CStr(dbRow(StringTable.GetString(-943715989))) & CStr(dbRow(StringTable.GetString(-943715995))) & IIf(CByte(dbRow(StringTable.GetString(-943704759))) = 1, StringTable.GetString(-943577056), String.Empty)
                    dgvrCeldas(StringTable.GetString(-943705958)).Tag = CByte(IIf(CByte(dbRow(StringTable.GetString(-943704759))) <> 1, 1, 0))
                    dgvrCeldas(StringTable.GetString(-943697091)).Value = dbRow(StringTable.GetString(-943697091))
                    dgvrCeldas(StringTable.GetString(-943673070)).Value = strFolio 'Se puebla el embarque
                    dgvrCeldas(StringTable.GetString(-943631203)).Value = strDiasTmpD
                    dgvrCeldas(StringTable.GetString(-943673070)).Tag = CLng(dbRow(StringTable.GetString(-943616018)))
                    dgvrCeldas(StringTable.GetString(-943705962)).Value = dbRow(StringTable.GetString(-943706937))
                    'Se puebla la fecha de surtido
                    dgvrCeldas(StringTable.GetString(-943705962)).Tag = CDate(dbRow(StringTable.GetString(-943706937))).ToOADate
                    dgvrCeldas(StringTable.GetString(-943578974)).Value = strSerie
                    'Se puebla la serie
                    dgvrCeldas(StringTable.GetString(-943555325)).Value = strImporte
                    'Se puebla la factura
                    dgvrCeldas(StringTable.GetString(-943578935)).Value = strPaquete
                    'Se puebla el paquete

                    dgvrCeldas(StringTable.GetString(-943577021)).Value = strTmpD10
                    'Se puebla el agrupador
                    dgvrCeldas(StringTable.GetString(-943577021)).Tag = CLng(dbRow(StringTable.GetString(-943714562)))

                    dgvrCeldas(StringTable.GetString(-943716088)).Value = strCerrado
                    'Se carga si es la serie cerrada
                    dgvrCeldas(StringTable.GetString(-943561620)).Value = strTmpC
                    'Se carga si la clave del embarque
                    dgvrCeldas(StringTable.GetString(-943561620)).Tag = lonTmpR
                    dgvrCeldas(StringTable.GetString(-943561387)).Value = strTmpP
                    'Se carga el valor codigo

                    dgvrCeldas(StringTable.GetString(-943680899)).Value = strPaqueteP
                    'Se puebla con el paquete


                    If bytQueTmp = 1 Then
                        dgvrCeldas(StringTable.GetString(-943561602)).Value = dtmFT
                        dgvrCeldas(StringTable.GetString(-943561602)).Tag = dtmFT.ToOADate
                        'Si el embarque se pudo relacionar entonces se mostrará la fecha de embarque
                    End If
                    ' The series columns are filled only when the connection has SerieEspecial
                    ' set. Otherwise they stay empty.
                    If AppGlobals.Connection.SerieEspecial = True Then
                        dgvrCeldas(StringTable.GetString(-943704674)).Value = strSerieP
                        'Carga la serie de codigo con la que se está relacionando el embarque
                        dgvrCeldas(StringTable.GetString(-943704707)).Value = strPaqueteSerie
                        'Carga la serie de codigo con la que se está relacionando el embarque
                        dgvrCeldas(StringTable.GetString(-943704707)).Tag = lngValor3
                    End If

                    'Se ponen algunas variables
                    Select Case objTipOp
                        Case dcTipoObjeto.tvCuentasCobrar
                            'Variables para Cuentas por cobrar
                            '-------------------------------------------
                            'Si la factura tiene embarque
                            If bytQueTmp = 1 Then
                                dgvrCeldas(StringTable.GetString(-943561600)).Value = strTmpD
                                'Si esta variable tiene valor entonces la cuenta por cobrar demuestra para qué surtido fue creada
                            End If
                            'Se determina si el embarque esta cerrado
                            If CByte(dbRow(StringTable.GetString(-943561381))) > 0 Then dgvrCeldas(StringTable.GetString(-943561582)).Value = dbRow(StringTable.GetString(-943685829)) 'Se puebla el embarque cerrado
                            'Se se obtuvo un valor de surtido se mostrará debajo
                            If dbRow.IsNull(StringTable.GetString(-943561544)) = False Then
                                'Se carga la fecha surtido relacionado
                                dgvrCeldas(StringTable.GetString(-943561544)).Value = dbRow(StringTable.GetString(-943561544))
                                dgvrCeldas(StringTable.GetString(-943561544)).Tag = CDate(dbRow(StringTable.GetString(-943561544))).ToOADate
                                'Si se obtuvo un valor en la fecha de cuenta por cobrar y facturación, se calculará la fecha renta entre factura y/o Cta por cobrar
                                'Y la renta entre enbarque y lista de surtido


                                lonFolio = AppGlobals.Functions.CalcularHorarioHabil(objBanderas, dtmFT, CDate(dbRow(StringTable.GetString(-943561544))))



                                'Valida si la surtido es cerrado y si existe diferencia entre la factura y la devolución
                                If (CByte(dbRow(StringTable.GetString(-943704759))) <> 1 And bytQueTmp = 1) = True Then
                                    ' Tag = 1 marks this cell as holding a raw business-hours
                                    ' value, which the formatting loop converts later.
                                    dgvrCeldas(StringTable.GetString(-943561521)).Value = lonFolio
                                    dgvrCeldas(StringTable.GetString(-943561521)).Tag = 1
                                Else
                                    ' Zeroing here means rows with the flag set to 1, or with no
                                    ' linked shipment, add nothing to the summary lead-time total
                                    ' at 527.
                                    lonFolio = 0
                                End If

                                'Esta variable se ocupaba en los filtros y se asignaba durante el ciclo de obtención
                                lonTotalAtraso = AppGlobals.Functions.CalcularHorarioHabil(objBanderas, CDate(dbRow(StringTable.GetString(-943706937))), CDate(dbRow(StringTable.GetString(-943561544))))
                                If CByte(dbRow(StringTable.GetString(-943704759))) <> 1 Then
                                    dgvrCeldas(StringTable.GetString(-943561507)).Value = lonTotalAtraso
                                    dgvrCeldas(StringTable.GetString(-943561507)).Tag = 1
                                End If
                                decPrecioU = dbRow(StringTable.GetString(-943561493))
                                dgvrCeldas(StringTable.GetString(-943561493)).Value = decPrecioU
                            End If

                        Case dcTipoObjeto.tvPaquete
                            'Variables de Embarque sur tidos
                            '-------------------------------------------
                            'Si la factura tiene embarque
                            If bytQueTmp = 1 Then
                                dgvrCeldas(StringTable.GetString(-943561600)).Value = strTmpD
                                'Si esta variable tiene valor entonces la cuenta por cobrar demuestra para qué surtido fue creada
                            End If
                            ' The lead time is always computed, but it is kept only when the flag
                            ' isn't 1 and a shipment was linked. Otherwise it is reset to 0 at
                            ' 492.
                            lonFolio = AppGlobals.Functions.CalcularHorarioHabil(objBanderas, dtmFT, CDate(dbRow(StringTable.GetString(-943706937))))
                            'Valida si la surtido es cerrado y si existe diferencia entre la factura y la devolución
                            If (CByte(dbRow(StringTable.GetString(-943704759))) <> 1 And bytQueTmp = 1) = True Then
                                dgvrCeldas(StringTable.GetString(-943561521)).Value = lonFolio
                                dgvrCeldas(StringTable.GetString(-943561521)).Tag = 1
                            Else
                                lonFolio = 0
                            End If

                            dgvrCeldas(StringTable.GetString(-943561476)).Value = dtmFR
                            decPrecioU = dbRow(StringTable.GetString(-943703114))
                            dgvrCeldas(StringTable.GetString(-943561493)).Value = decPrecioU

                            'Esta variable se ocupaba en los filtros y se asignaba durante el ciclo de obtención
                            If dtmFR <> Nothing Then
                                lonTotalAtraso = AppGlobals.Functions.CalcularHorarioHabil(objBanderas, dtmFR, CDate(dbRow(StringTable.GetString(-943706937))))
                                If CByte(dbRow(StringTable.GetString(-943704759))) <> 1 Then
                                    dgvrCeldas(StringTable.GetString(-943561507)).Value = lonTotalAtraso
                                    dgvrCeldas(StringTable.GetString(-943561507)).Tag = 1
                                End If
                            End If
                    End Select
                    dgvrCeldas = Nothing
                Else
                    ' A key seen before reuses the row index stored when that row was created.
                    ' Rows of objTFiltro.Filtro must not be removed or reordered during this loop,
                    ' or the index would point at another row.
                    dgvrFilaTmp = objTFiltro.Filtro.Rows(objTFiltro.IDLinea.Item(CStr(dbRow(StringTable.GetString(-943717056)))))
                End If
                dgvrCels = dgvrFilaTmp.Cells
                Select Case objTipOp
                    Case dcTipoObjeto.tvCuentasCobrar, dcTipoObjeto.dvDevoluciones
                        ' On a new row the cell Value is Nothing, and CDec(Nothing) is 0, so the
                        ' first add starts from zero. Later occurrences of the same key keep
                        ' adding.
                        dgvrCels(StringTable.GetString(-943711212)).Value = CDec(dgvrCels(StringTable.GetString(-943711212)).Value) + strDias 'Se tiene que poner un tipo como Decimal por que contiene letras
                        dgvrCels(StringTable.GetString(-943678907)).Value = CDec(dgvrCels(StringTable.GetString(-943678907)).Value) + strPendiente
                        dgvrCels(StringTable.GetString(-943702912)).Value = CDec(dgvrCels(StringTable.GetString(-943702912)).Value) + strImporteP

                End Select
                dgvrCels = Nothing
                dgvrCels = objTFiltro.Linea.Cells
                ' From here on bytQueTmp no longer means "a shipment was linked". It is 1 only
                ' when the row's flag column isn't 1. Only those rows feed the tab's summary line
                ' and its count, so closed rows appear in the grid but stay out of the totals and
                ' averages.
                bytQueTmp = IIf(CByte(dbRow(StringTable.GetString(-943704759))) <> 1, 1, 0)
                If bytQueTmp = 1 Then
                    Select Case objTipOp
                        Case dcTipoObjeto.tvCuentasCobrar, dcTipoObjeto.dvDevoluciones
                            dgvrCels(StringTable.GetString(-943702912)).Value = CDec(dgvrCels(StringTable.GetString(-943702912)).Value) + strImporteP 'Se tiene que poner un tipo como Decimal por que contiene letras
                            dgvrCels(StringTable.GetString(-943678907)).Value = CDec(dgvrCels(StringTable.GetString(-943678907)).Value) + strPendiente
                            dgvrCels(StringTable.GetString(-943711212)).Value = CDec(dgvrCels(StringTable.GetString(-943711212)).Value) + strDias
                            dgvrCels(StringTable.GetString(-943561521)).Value = CLng(dgvrCels(StringTable.GetString(-943561521)).Value) + lonFolio
                            dgvrCels(StringTable.GetString(-943561507)).Value = CLng(dgvrCels(StringTable.GetString(-943561507)).Value) + lonTotalAtraso
                            dgvrCels(StringTable.GetString(-943561493)).Value = CDec(dgvrCels(StringTable.GetString(-943561493)).Value) + decPrecioU
                        Case dcTipoObjeto.tvPaquete
                            ' For packages, the days column counts one per qualifying row instead
                            ' of adding a day value.
                            dgvrCels(StringTable.GetString(-943711212)).Value = CDec(dgvrCels(StringTable.GetString(-943711212)).Value) + 1
                            dgvrCels(StringTable.GetString(-943561521)).Value = CLng(dgvrCels(StringTable.GetString(-943561521)).Value) + lonFolio
                            dgvrCels(StringTable.GetString(-943561507)).Value = CLng(dgvrCels(StringTable.GetString(-943561507)).Value) + lonTotalAtraso
                            dgvrCels(StringTable.GetString(-943561493)).Value = CDec(dgvrCels(StringTable.GetString(-943561493)).Value) + decPrecioU
                    End Select

                    ' This count is the divisor for the averages computed after the loop. Only
                    ' rows that passed the check at 520 increase it.
                    dgvrCels(StringTable.GetString(-943557944)).Value = CLng(dgvrCels(StringTable.GetString(-943557944)).Value) + 1

                End If
                dgvrCels = Nothing
                dgvrFilaTmp.Tag = CLng(dbRow(StringTable.GetString(-943717056)))
                objTFiltro = Nothing
            Next
            AppGlobals.Functions.TerminarProgreso()
        End Using

        'Una vez obtenidos los datos se harán otros calculos de tiempos y promedios de ser necesario
        Select Case objTipOp
            Case dcTipoObjeto.tvCuentasCobrar
                ' Column visibility follows the object type. Devoluciones hides the lead-time,
                ' delay and amount columns and the toolbar button, and shows only the pending
                ' column.
                GetShipmentsGrid().Columns(StringTable.GetString(-943711212)).Visible = True
                GetShipmentsGrid().Columns(StringTable.GetString(-943678907)).Visible = True
                GetShipmentsGrid().Columns(StringTable.GetString(-943702912)).Visible = True
                GetShipmentsGrid().Columns(StringTable.GetString(-943561521)).Visible = True
                GetShipmentsGrid().Columns(StringTable.GetString(-943560945)).Visible = True
                GetShipmentsGrid().Columns(StringTable.GetString(-943561507)).Visible = True
                GetShipmentsGrid().Columns(StringTable.GetString(-943560932)).Visible = True
                GetShipmentsGrid().Columns(StringTable.GetString(-943561493)).Visible = True
                AppGlobals.Functions.BotonVisible(GetToolStrip(), StringTable.GetString(-943558120), True, False)
            Case dcTipoObjeto.tvPaquete
                GetShipmentsGrid().Columns(StringTable.GetString(-943711212)).Visible = False
                GetShipmentsGrid().Columns(StringTable.GetString(-943678907)).Visible = False
                GetShipmentsGrid().Columns(StringTable.GetString(-943702912)).Visible = False
                GetShipmentsGrid().Columns(StringTable.GetString(-943561521)).Visible = True
                GetShipmentsGrid().Columns(StringTable.GetString(-943560945)).Visible = True
                GetShipmentsGrid().Columns(StringTable.GetString(-943561507)).Visible = True
                GetShipmentsGrid().Columns(StringTable.GetString(-943560932)).Visible = True
                GetShipmentsGrid().Columns(StringTable.GetString(-943561493)).Visible = True
                AppGlobals.Functions.BotonVisible(GetToolStrip(), StringTable.GetString(-943558120), True, False)
            Case dcTipoObjeto.dvDevoluciones
                GetShipmentsGrid().Columns(StringTable.GetString(-943678907)).Visible = True
                GetShipmentsGrid().Columns(StringTable.GetString(-943702912)).Visible = False
                GetShipmentsGrid().Columns(StringTable.GetString(-943711212)).Visible = False
                GetShipmentsGrid().Columns(StringTable.GetString(-943561521)).Visible = False
                GetShipmentsGrid().Columns(StringTable.GetString(-943560945)).Visible = False
                GetShipmentsGrid().Columns(StringTable.GetString(-943561507)).Visible = False
                GetShipmentsGrid().Columns(StringTable.GetString(-943560932)).Visible = False
                GetShipmentsGrid().Columns(StringTable.GetString(-943561493)).Visible = False
                AppGlobals.Functions.BotonVisible(GetToolStrip(), StringTable.GetString(-943558120), False, False)
        End Select

        RemoveFilterTabs(False)
        For Each dgvrLinea As DataGridViewRow In GetShipmentsGrid().Rows
            ' Rows whose count is 0 are skipped, which avoids dividing by zero. Their average
            ' cells stay as they were.
            If CLng(dgvrLinea.Cells(StringTable.GetString(-943557944)).Value) > 0 Then
                dgvrFila = dgvrLinea.Cells
                'Se calcula el lead time y el atraso promedio
                dgvrFila(StringTable.GetString(-943560945)).Value = CLng(dgvrLinea.Cells(StringTable.GetString(-943561521)).Value) / CLng(dgvrLinea.Cells(StringTable.GetString(-943557944)).Value)
                dgvrFila(StringTable.GetString(-943560932)).Value = CLng(dgvrLinea.Cells(StringTable.GetString(-943561507)).Value) / CLng(dgvrLinea.Cells(StringTable.GetString(-943557944)).Value)
                dgvrFila = Nothing
            End If
        Next

        ' Summary rows are added after the averages are computed and before any time values are
        ' turned into text.
        AddSummaryRows(objTipOp)


        If intOpcion <> 1 Then

            'Se recalculan los totales de los filtros globale
            FillSummaryGrid(objTipOp)
        End If

        For Each objTGlobal In _filterTabs
            'Se recalculan los totales de los filtros especiales
            FillSerialInfo(objTGlobal.Filtro, objTipOp)
            For Each dgvrFilaTmp In objTGlobal.Filtro.Rows
                dgvrCeldss = dgvrFilaTmp.Cells
                ' Only cells tagged 1, or the last row of each tab grid, are converted to time
                ' text. Any new cell holding a raw hour count must also get Tag = 1, or it will
                ' stay a plain number.
                If CByte(dgvrCeldss(StringTable.GetString(-943561521)).Tag) = 1 Or dgvrFilaTmp.Index = objTGlobal.Filtro.RowCount - 1 Then dgvrCeldss(StringTable.GetString(-943561521)).Value = AppGlobals.Functions.MostrarTiempo(Val(dgvrCeldss(StringTable.GetString(-943561521)).Value), grTipoTiempo.dctCorto)
                If CByte(dgvrCeldss(StringTable.GetString(-943561507)).Tag) = 1 Or dgvrFilaTmp.Index = objTGlobal.Filtro.RowCount - 1 Then dgvrCeldss(StringTable.GetString(-943561507)).Value = AppGlobals.Functions.MostrarTiempo(Val(dgvrCeldss(StringTable.GetString(-943561507)).Value), grTipoTiempo.dctCorto)
                dgvrCeldss = Nothing
            Next

        Next
        'Se le da formato al filtro lineal en si
        For Each dgvrFilaTmp In GetShipmentsGrid().Rows
            ' Averages and totals are turned into display text here, so any arithmetic on these
            ' cells must happen before this loop.
            With dgvrFilaTmp.Cells
                .Item(StringTable.GetString(-943560945)).Value = AppGlobals.Functions.MostrarTiempo(Val(.Item(StringTable.GetString(-943560945)).Value), grTipoTiempo.dctCorto)
                .Item(StringTable.GetString(-943560932)).Value = AppGlobals.Functions.MostrarTiempo(Val(.Item(StringTable.GetString(-943560932)).Value), grTipoTiempo.dctCorto)
                .Item(StringTable.GetString(-943561521)).Value = AppGlobals.Functions.MostrarTiempo(Val(.Item(StringTable.GetString(-943561521)).Value), grTipoTiempo.dctCorto)
                .Item(StringTable.GetString(-943561507)).Value = AppGlobals.Functions.MostrarTiempo(Val(.Item(StringTable.GetString(-943561507)).Value), grTipoTiempo.dctCorto)
            End With
        Next
        ' Every CalcularHorarioHabil call must happen before this point, because objBanderas is
        ' handed back here.
        AppGlobals.Functions.TerminarHorariosHabil(objBanderas)
        SetTabsLayout(2)
    End Sub
End Class
