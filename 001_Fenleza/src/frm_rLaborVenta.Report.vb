' Builds a grouped report from one SQL query and spreads its rows over the cached celTotalFiltro
' groups. LoadLaborSalesReport reads six settings from _reportProfile plus the selected date
' range, and compares them with the values kept from the previous run. Any change calls
' ClearFilters(True). It then builds the query text from StringTable pieces and the filters
' selected in the form's lists, and runs it through AppGlobals.Connection.Consultar. Each result
' row is appended to the detail grid of the group chosen by totalType and added into that group's
' summary line. Then averages are computed, total lines are added and time columns are turned into
' display text, all between SetLayoutSuspended(1) and SetLayoutSuspended(2).
Imports DrataLor.Estructuras

Partial Public Class frm_rLaborVenta
	Inherits frmDatos

	''' <summary>
	''' The only exit before the end is the Case Else return for an unhandled dateType. It comes
	''' before SetLayoutSuspended(1) and before any progress bar starts, so no suspend or progress
	''' call is left open when it fires.
	''' </summary>
	Private Sub LoadLaborSalesReport()
		HidePanels(True)

		Dim orderType As Integer
		Dim totalType As Integer
		Dim startType As Integer
		Dim dateType As Integer
		Dim breakdownMenu As Integer
		Dim breakdown As Integer

		' Every setting is read with an integer passed beside its key. That integer is 1 for all
		' of them except breakdownMenu, which gets 2.
		dateType = _reportProfile.LeerValor(StringTable.GetString(-943572923), 1)
		orderType = _reportProfile.LeerValor(StringTable.GetString(-943587267), 1)
		totalType = _reportProfile.LeerValor(StringTable.GetString(-943585778), 1)
		startType = _reportProfile.LeerValor(StringTable.GetString(-943585393), 1)
		breakdownMenu = _reportProfile.LeerValor(StringTable.GetString(-943711057), 2)
		breakdown = _reportProfile.LeerValor(StringTable.GetString(-943540434), 1)
		' GetDateSelection is called once for each bound, and both results feed the comparison,
		' the stored fields and the SQL date text.
		Dim startDate As DateTime = GetDateSelection().FechaIni
		Dim endDate As DateTime = GetDateSelection().FechaFin

		' The fields are compared in pairs: _pageIndex against totalType, _pageCount against
		' dateType, _reportYear against breakdownMenu, _columnCount against breakdown, _rowCount
		' against startType, plus both dates. A single difference discards the cached groups. When
		' everything matches, GetOrCreateFilter below reuses the groups left by the last run.
		If _pageIndex <> totalType Or
			_pageCount <> dateType Or
			_reportYear <> breakdownMenu Or
			breakdown <> _columnCount Or
			startDate <> _fromDate Or
			_toDate <> endDate Or
			startType <> _rowCount Then
			ClearFilters(True)
		End If

		' The new settings are stored in the same field pairing used in the test above, so the
		' next call compares against this run.
		_pageIndex = totalType
		_fromDate = startDate
		_toDate = endDate
		_rowCount = startType
		_pageCount = dateType
		_reportYear = breakdownMenu
		_columnCount = breakdown

		ResetTotals()

		' For every grouping except 1, this group is created before any row is read, so it exists
		' even when the query returns nothing for it.
		If totalType <> 1 Then
			GetOrCreateFilter(StringTable.GetString(-943586312), AppGlobals.Variables.MostrarSistema(StringTable.GetString(-943710376), 54))
		End If

		Dim recordName As String
		Dim totalName As String
		Dim code As String
		Dim totalDocTypeName As String
		Dim duration As Long
		Dim dateFilter As String
		Dim locationFilter As String
		Dim totalOper1 As String
		Dim totalOper2 As String
		Dim totalOper3 As String
		Dim message As String
		Dim quantity As Decimal
		Dim amount As Decimal
		Dim totalFilter As celTotalFiltro
		Dim newRow As DataGridViewRow
		Dim fieldNames() As String
		Dim contentNames() As String
		Dim filterGrid As DataGridView
		Dim sourceName As String
		Dim orderClause As String
		Dim companyFilter As String
		Dim remittanceJoin As String
		Dim groupFields As String
		Dim userJoin As String
		Dim recordJoin As String
		Dim query As String
		Dim fieldRow As DataRow
		Dim fieldName As String
		Dim newFilter As celTotalFiltro
		Dim contentRow As DataRow
		Dim contentName As String
		Dim contentFilter As celTotalFiltro
		Dim rowIndex As Integer

		' Groupings 3, 4 and 12 pre-create one group per name from a lookup query. Each group gets
		' Revisado set to False. The names are decoded first and sorted afterwards, so the groups
		' are created in sorted order, whatever order the rows arrive in.
		Select Case totalType
			Case 3, 4
				Using fieldTable As DataTable = AppGlobals.Connection.Consultar(StringTable.GetString(-943586801), True)
					ReDim fieldNames(-1)
					For Each fieldRow In fieldTable.Rows
						' ReDim(-1) leaves a zero-length array, and each row grows it by one slot,
						' so Length is always the next free index. After three rows, Length is 3
						' and UBound is 2.
						ReDim Preserve fieldNames(fieldNames.Length)
						fieldNames(UBound(fieldNames)) = LicenseManager.DecodeCipherText(fieldRow(StringTable.GetString(-943717850)))
					Next

					' Array.Sort on strings without a comparer uses the current culture's
					' ordering.
					Array.Sort(fieldNames)

					For Each fieldName In fieldNames
						newFilter = GetOrCreateFilter(fieldName, fieldName)
						newFilter.Revisado = False
					Next
				End Using
			Case 12
				' This lookup query has the company value Empresa appended directly to its text.
				Using contentTable As DataTable = AppGlobals.Connection.Consultar(StringTable.GetString(-943586776) & Empresa, True)
					ReDim contentNames(-1)
					For Each contentRow In contentTable.Rows
						ReDim Preserve contentNames(contentNames.Length)
						contentNames(UBound(contentNames)) = LicenseManager.DecodeCipherText(contentRow(StringTable.GetString(-943717035)))
					Next

					Array.Sort(contentNames)

					For Each contentName In contentNames
						contentFilter = GetOrCreateFilter(contentName, contentName)
						contentFilter.Revisado = False
					Next
				End Using
		End Select

		' sourceName starts from a base piece and takes one suffix per totalType. Groupings 1, 9
		' and 10 add none. A breakdown suffix is appended next, and the whole string ends the
		' query.
		sourceName = StringTable.GetString(-943586752)
		Select Case totalType
			Case 2
				sourceName += StringTable.GetString(-943586685)
			Case 3
				sourceName += StringTable.GetString(-943540614)
			Case 4
				sourceName += StringTable.GetString(-943540618)
			Case 5
				sourceName += StringTable.GetString(-943578305)
			Case 6
				sourceName += StringTable.GetString(-943540606)
			Case 7
				sourceName += StringTable.GetString(-943576582)
			Case 8
				sourceName += StringTable.GetString(-943540592)
			Case 11
				sourceName += StringTable.GetString(-943540564)
			Case 12
				sourceName += StringTable.GetString(-943540552)
		End Select

		' Only orderType 2 and 3 produce an order clause. Types 4 and 5 instead append to
		' groupFields further down, and any other value leaves both untouched.
		orderClause = String.Empty
		Select Case orderType
			Case 2
				orderClause = StringTable.GetString(-943540556)
			Case 3
				orderClause = StringTable.GetString(-943540518)
		End Select

		' Breakdowns 1 to 3 take their location filter from the _clerkList selection, each with
		' its own piece. Breakdown 4 only adds a source suffix and also skips the date filter
		' below.
		dateFilter = String.Empty
		locationFilter = String.Empty
		Select Case breakdown
			Case 1
				locationFilter = _clerkList.FiltroSeleccionado(StringTable.GetString(-943540512))
				sourceName += StringTable.GetString(-943540484)
			Case 2
				locationFilter = _clerkList.FiltroSeleccionado(StringTable.GetString(-943542006))
				sourceName += StringTable.GetString(-943542010)
			Case 3
				locationFilter = _clerkList.FiltroSeleccionado(StringTable.GetString(-943541996))
				sourceName += StringTable.GetString(-943541984)
			Case 4
				sourceName += StringTable.GetString(-943541954)
		End Select
		' For breakdowns 2 and 3, this preset is kept as the tail of the date filter. Each date
		' branch below prepends its prefix and the range to whatever dateFilter already holds,
		' giving prefix, start, separator, end, preset.
		Select Case breakdown
			Case 2
				dateFilter = StringTable.GetString(-943541947)
			Case 3
				dateFilter = StringTable.GetString(-943541910)
		End Select

		If breakdown <> 4 Then
			' With dateType 1, the prefix depends on the breakdown. With dateType 2, one prefix
			' serves every breakdown. Any other dateType returns at once, leaving the groups reset
			' and no query run.
			Select Case dateType
				Case 1
					Select Case breakdown
						Case 1
							dateFilter = StringTable.GetString(-943541901) &
								AppGlobals.Functions.FechaMySQL(startDate, True) & StringTable.GetString(-943619118) &
								AppGlobals.Functions.FechaMySQL(endDate, True) &
								dateFilter
						Case 2
							dateFilter = StringTable.GetString(-943541859) &
								AppGlobals.Functions.FechaMySQL(startDate, True) & StringTable.GetString(-943619118) &
								AppGlobals.Functions.FechaMySQL(endDate, True) &
								dateFilter
						Case 3
							dateFilter = StringTable.GetString(-943541849) &
								AppGlobals.Functions.FechaMySQL(startDate, True) & StringTable.GetString(-943619118) &
								AppGlobals.Functions.FechaMySQL(endDate, True) &
								dateFilter
					End Select
				Case 2
					dateFilter = StringTable.GetString(-943541823) &
						AppGlobals.Functions.FechaMySQL(startDate, True) & StringTable.GetString(-943619118) &
						AppGlobals.Functions.FechaMySQL(endDate, True) &
						dateFilter
					' The extra piece is appended only when the breakdown is 3 and orderType is
					' anything but 2.
					If (breakdown = 3 And
						orderType <> 2) Then
						dateFilter &= StringTable.GetString(-943541781)
					End If
				Case Else
					Exit Sub
			End Select
		End If

		sourceName = sourceName.Replace(StringTable.GetString(-943583879), StringTable.GetString(-943586752))

		' remittanceJoin and companyFilter both start as the same piece that the query also uses
		' between other parts, so when they are not replaced they add only that piece.
		remittanceJoin = StringTable.GetString(-943718069)
		companyFilter = StringTable.GetString(-943718069)
		groupFields = StringTable.GetString(-943583864)
		' With startType 2, the customer index from GetCustomerCode is written straight into the
		' join text.
		If startType = 2 Then
			remittanceJoin = StringTable.GetString(-943691163) &
				GetCustomerCode().IndiceCliente & StringTable.GetString(-943718069)
		End If

		' When _commandListFourth does not report -1 as selected, the company filter carries the
		' selected values and groupFields switches to a different starting piece.
		If Not _commandListFourth.Seleccionado(-1) Then
			companyFilter = StringTable.GetString(-943583866) &
				2 & StringTable.GetString(-943583751) &
				Empresa & StringTable.GetString(-943584243) &
				_commandListFourth.FiltroSeleccionado(StringTable.GetString(-943584252)) & StringTable.GetString(-943584240)
			groupFields = StringTable.GetString(-943584197)
		End If

		Select Case orderType
			Case 4
				groupFields &= StringTable.GetString(-943541762)
			Case 5
				groupFields &= StringTable.GetString(-943542247)
		End Select

		' After the replacement, a groupFields still equal to its first starting piece becomes
		' empty, so nothing extra reaches the query. For example, with no company filter and
		' orderType 1, groupFields ends up empty.
		groupFields = groupFields.Replace(StringTable.GetString(-943584167), StringTable.GetString(-943584149))
		If groupFields = StringTable.GetString(-943583864) Then groupFields = String.Empty

		userJoin = StringTable.GetString(-943542240) & 201 &
			StringTable.GetString(-943542114) & 3 &
			StringTable.GetString(-943542110)
		recordJoin = StringTable.GetString(-943542065) & 204 &
			StringTable.GetString(-943541457) & 3 &
			StringTable.GetString(-943541453)

		' The pieces are concatenated in a fixed order: the fixed head with its literals and
		' Empresa, then the company filter, the two joins, the location and date filters, the
		' order clause, three list filters, the remittance join, breakdownMenu, groupFields and,
		' last, sourceName. Values are placed directly into the text, so each piece depends on its
		' neighbours.
		query = StringTable.GetString(-943541409) & 201 &
			StringTable.GetString(-943541632) & 1 &
			StringTable.GetString(-943541609) & 204 &
			StringTable.GetString(-943538917) & 1 &
			StringTable.GetString(-943538898) & Empresa &
			StringTable.GetString(-943538804) & 30 &
			StringTable.GetString(-943538763) & 1 &
			StringTable.GetString(-943538728) & Empresa &
			StringTable.GetString(-943539142) & 30 &
			StringTable.GetString(-943539101) & 25 &
			StringTable.GetString(-943539082) & Empresa &
			StringTable.GetString(-943538987) & 30 &
			StringTable.GetString(-943538406) & 21 &
			StringTable.GetString(-943538399) & Empresa &
			StringTable.GetString(-943538294) & 30 &
			StringTable.GetString(-943538253) &
			companyFilter &
			StringTable.GetString(-943718069) &
			userJoin &
			recordJoin &
			StringTable.GetString(-943538234) & Empresa &
			locationFilter &
			dateFilter &
			StringTable.GetString(-943584243) &
			orderClause &
			_commandListSecond.FiltroSeleccionado(StringTable.GetString(-943540614)) &
			_channelCommand.FiltroSeleccionado(StringTable.GetString(-943540618)) &
			_commandListFifth.FiltroSeleccionado(StringTable.GetString(-943540592)) &
			remittanceJoin &
			StringTable.GetString(-943538459) & breakdownMenu &
			StringTable.GetString(-943718069) &
			groupFields &
			sourceName

		SetLayoutSuspended(1)

		' A one-step bar covers the query itself. Afterwards it is restarted with Rows.Count / 200
		' steps, truncated by Int, and advanced on every 200th row. For 950 rows that gives 4
		' steps, advanced at rows 200, 400, 600 and 800.
		AppGlobals.Functions.IniciarProgreso(1, True, 1, Me.FindForm)
		AppGlobals.Functions.Avanzar()

		AppGlobals.Functions.MostrarMensajeAvance(StringTable.GetString(-943583660))
		Using reportData As DataTable = AppGlobals.Connection.Consultar(query, True)

			AppGlobals.Functions.TerminarProgreso()
			AppGlobals.Functions.IniciarProgreso(1, True, Int(reportData.Rows.Count / 200),
											Me.FindForm)

			AppGlobals.Functions.MostrarMensajeAvance(StringTable.GetString(-943583621))

			rowIndex = 0
			For Each dataRow As DataRow In reportData.Rows
				rowIndex += 1

				If rowIndex Mod 200 = 0 Then
					AppGlobals.Functions.Avanzar()
				End If

				' Every per-row value is reset here so nothing carries over from the previous row.
				' Assigning Nothing to a Decimal makes it 0, so a null quantity or amount adds 0
				' to the sums.
				totalFilter = Nothing

				recordName = LicenseManager.DecodeCipherText(dataRow(StringTable.GetString(-943673070)))
				code = LicenseManager.DecodeCipherText(dataRow(StringTable.GetString(-943615849)))

				totalName = String.Empty
				totalDocTypeName = String.Empty

				duration = 0

				totalOper1 = String.Empty
				totalOper2 = String.Empty
				totalOper3 = String.Empty
				quantity = Nothing
				amount = Nothing
				message = String.Empty

				' Because And evaluates both sides, the flag column is converted with CByte on
				' every row, even when the name column is null. The name is used only when it is
				' present and the flag is 1.
				If Not dataRow.IsNull(StringTable.GetString(-943540263)) And
					CByte(dataRow(StringTable.GetString(-943677366))) = 1 Then
					totalName = LicenseManager.DecodeCipherText(dataRow(StringTable.GetString(-943540263)))
				End If
				If Not dataRow.IsNull(StringTable.GetString(-943539959)) Then
					totalDocTypeName = LicenseManager.DecodeCipherText(dataRow(StringTable.GetString(-943539959)))
				End If

				' Each of the three operator texts follows one pattern. The text column is used
				' when it is not null. Otherwise, a negative companion id is negated and looked up
				' with MensajePantallaReferencia; for example, -5 looks up entry 5. Any other case
				' leaves the text empty.
				If Not dataRow.IsNull(StringTable.GetString(-943578305)) Then
					totalOper1 = dataRow(StringTable.GetString(-943578305))
				Else
					If CInt(dataRow(StringTable.GetString(-943662848))) < 0 Then
						totalOper1 = AppGlobals.Languages.MensajePantallaReferencia(StringTable.GetString(-943586444),
												 StringTable.GetString(-943539944),
												 0 - CInt(dataRow(StringTable.GetString(-943662848))),
												 String.Empty)
					End If
				End If

				If Not dataRow.IsNull(StringTable.GetString(-943540369)) Then
					totalOper2 = dataRow(StringTable.GetString(-943540369))
				Else
					If CInt(dataRow(StringTable.GetString(-943717558))) < 0 Then
						totalOper2 = AppGlobals.Languages.MensajePantallaReferencia(StringTable.GetString(-943586444),
												  StringTable.GetString(-943539944),
												  0 - CInt(dataRow(StringTable.GetString(-943717558))),
												  String.Empty)
					End If
				End If

				If Not dataRow.IsNull(StringTable.GetString(-943620165)) Then
					totalOper3 = dataRow(StringTable.GetString(-943620165))
				Else
					If CInt(dataRow(StringTable.GetString(-943652484))) < 0 Then
						totalOper3 = AppGlobals.Languages.MensajePantallaReferencia(StringTable.GetString(-943586444),
												 StringTable.GetString(-943539944),
												 0 - CInt(dataRow(StringTable.GetString(-943652484))),
												 String.Empty)
					End If
				End If

				If Not dataRow.IsNull(StringTable.GetString(-943539922)) Then
					quantity = dataRow(StringTable.GetString(-943539922))
				End If

				If Not dataRow.IsNull(StringTable.GetString(-943540711)) Then
					amount = dataRow(StringTable.GetString(-943540711))
				End If

				If Not dataRow.IsNull(StringTable.GetString(-943586359)) Then
					duration = dataRow(StringTable.GetString(-943586359))
				End If

				If Not dataRow.IsNull(StringTable.GetString(-943539918)) Then
					message = LicenseManager.DecodeCipherText(dataRow(StringTable.GetString(-943539918)))
				End If

				' The row's group key and caption are chosen by totalType. They differ only for 2,
				' 9 and 10. A totalType outside 1 to 12 leaves totalFilter as Nothing for the
				' block below.
				Select Case totalType
					Case 1
						totalFilter = GetOrCreateFilter(StringTable.GetString(-943586371),
										AppGlobals.Variables.MostrarSistema(StringTable.GetString(-943710376), 36))
					Case 2
						totalFilter = GetOrCreateFilter(CStr(dataRow(StringTable.GetString(-943697091))) & recordName,
											CStr(dataRow(StringTable.GetString(-943697091))) & StringTable.GetString(-943711179) & recordName)
					Case 3
						totalFilter = GetOrCreateFilter(code, code)
					Case 4
						totalFilter = GetOrCreateFilter(totalName, totalName)
					Case 5
						totalFilter = GetOrCreateFilter(totalOper1, totalOper1)
					Case 6
						totalFilter = GetOrCreateFilter(totalOper2, totalOper2)
					Case 7
						totalFilter = GetOrCreateFilter(totalOper3, totalOper3)
					Case 8
						totalFilter = GetOrCreateFilter(dataRow(StringTable.GetString(-943716319)), dataRow(StringTable.GetString(-943716319)))
					Case 9, 10
						' The grouping date is read from the same column set that the date filter
						' picked. A breakdown outside 1 to 3 under dateType 1 leaves groupDate at
						' its default value.
						Dim groupDate As Date = Nothing
						Select Case dateType
							Case 1
								Select Case breakdown
									Case 1
										groupDate = dataRow(StringTable.GetString(-943714845))
									Case 2
										groupDate = dataRow(StringTable.GetString(-943714825))
									Case 3
										groupDate = dataRow(StringTable.GetString(-943706937))
								End Select
							Case 2
								groupDate = dataRow(StringTable.GetString(-943687729))
						End Select
						Select Case totalType
							Case 9
								' The key is the month number followed by the year digits with no
								' separator, giving one group per calendar month. The caption is
								' formatted separately.
								totalFilter = GetOrCreateFilter(groupDate.Month & groupDate.Year,
												  Format(groupDate, StringTable.GetString(-943583559)))
							Case 10
								totalFilter = GetOrCreateFilter(
									AppGlobals.Functions.Formato(groupDate, tvTipoCampo.NumeroFecha, 0, True, False),
									AppGlobals.Functions.Formato(groupDate, tvTipoCampo.Fecha, 0, True, False))
						End Select
					Case 11
						totalFilter = GetOrCreateFilter(totalDocTypeName, totalDocTypeName)
					Case 12
						totalFilter = GetOrCreateFilter(message, message)
				End Select

				' A row is appended by raising RowCount by one and then taking the last row.
				' Setting Tag to 1 on the time column marks the cell for the hour formatting done
				' after the loop.
				With totalFilter
					filterGrid = .Filtro
					filterGrid.RowCount = filterGrid.RowCount + 1
					newRow = .Filtro.Rows(.Filtro.Rows.Count - 1)
					With newRow.Cells
						.Item(StringTable.GetString(-943697091)).Value = dataRow(StringTable.GetString(-943697091))
						.Item(StringTable.GetString(-943697091)).Tag = 1
						.Item(StringTable.GetString(-943673070)).Value = recordName
						.Item(StringTable.GetString(-943673070)).Tag = CLng(dataRow(StringTable.GetString(-943616018)))
						.Item(StringTable.GetString(-943615849)).Value = code
						.Item(StringTable.GetString(-943539900)).Value = totalName
						.Item(StringTable.GetString(-943539859)).Value = totalDocTypeName
						.Item(StringTable.GetString(-943539918)).Value = message
						.Item(StringTable.GetString(-943578305)).Value = totalOper1
						.Item(StringTable.GetString(-943540606)).Value = totalOper2
						.Item(StringTable.GetString(-943576582)).Value = totalOper3
						If totalOper1.Length > 0 Then .Item(StringTable.GetString(-943539844)).Value = dataRow(StringTable.GetString(-943714845))
						If totalOper2.Length > 0 Then .Item(StringTable.GetString(-943539826)).Value = dataRow(StringTable.GetString(-943714825))
						If totalOper3.Length > 0 Then .Item(StringTable.GetString(-943631150)).Value = dataRow(StringTable.GetString(-943706937))
						.Item(StringTable.GetString(-943539922)).Value = quantity
						.Item(StringTable.GetString(-943539821)).Value = amount
						.Item(StringTable.GetString(-943539802)).Value =
							dataRow(StringTable.GetString(-943539802))
						.Item(StringTable.GetString(-943539765)).Value =
							dataRow(StringTable.GetString(-943539765))
						.Item(StringTable.GetString(-943539752)).Value =
							dataRow(StringTable.GetString(-943716319))
						' DateDiff by day counts midnight boundaries up to tomorrow. A row dated
						' today gives 1, and one dated yesterday gives 2.
						.Item(StringTable.GetString(-943539733)).Value =
							DateDiff(DateInterval.Day,
									 CDate(dataRow(StringTable.GetString(-943714845))), Now.AddDays(1))
						.Item(StringTable.GetString(-943539716)).Value =
							dataRow(StringTable.GetString(-943539716))
						.Item(StringTable.GetString(-943540223)).Value =
							dataRow(StringTable.GetString(-943540223))

						.Item(StringTable.GetString(-943540193)).Value =
							dataRow(StringTable.GetString(-943540193))
						.Item(StringTable.GetString(-943586359)).Value = duration
						.Item(StringTable.GetString(-943583506)).Tag = 1
						.Item(StringTable.GetString(-943616179)).Value =
							dataRow(StringTable.GetString(-943621123))

						' A flag of 0 selects reference 26 and any other value selects 27, both
						' looked up under this form's Nombre.
						If CByte(dataRow(StringTable.GetString(-943704759))) = 0 Then
							.Item(StringTable.GetString(-943585024)).Value =
								AppGlobals.Languages.MensajePantallaReferencia(Nombre,
													   StringTable.GetString(-943585506),
													   26,
													   String.Empty)
						Else
							.Item(StringTable.GetString(-943585024)).Value =
								AppGlobals.Languages.MensajePantallaReferencia(Nombre,
													   StringTable.GetString(-943585506),
													   27,
													   String.Empty)
						End If
					End With

					' .Linea is the group's summary row. It gains one in the count column, and
					' each numeric column accumulates this row's value. An unset cell whose Value
					' is Nothing converts to 0, so the first row starts every sum from zero.
					With .Linea.Cells
						.Item(StringTable.GetString(-943711212)).Value = CInt(.Item(StringTable.GetString(-943711212)).Value) + 1
						.Item(StringTable.GetString(-943539922)).Value = CDec(.Item(StringTable.GetString(-943539922)).Value) + quantity
						.Item(StringTable.GetString(-943539821)).Value = CDec(.Item(StringTable.GetString(-943539821)).Value) + amount
						.Item(StringTable.GetString(-943539802)).Value = CInt(.Item(StringTable.GetString(-943539802)).Value) + CInt(dataRow(StringTable.GetString(-943539802)))
						.Item(StringTable.GetString(-943539765)).Value = CInt(.Item(StringTable.GetString(-943539765)).Value) + CInt(dataRow(StringTable.GetString(-943539765)))
						.Item(StringTable.GetString(-943539716)).Value = CInt(.Item(StringTable.GetString(-943539716)).Value) + CInt(dataRow(StringTable.GetString(-943539716)))
						.Item(StringTable.GetString(-943540223)).Value = CInt(.Item(StringTable.GetString(-943540223)).Value) + CInt(dataRow(StringTable.GetString(-943540223)))
						.Item(StringTable.GetString(-943540193)).Value = CInt(.Item(StringTable.GetString(-943540193)).Value) + CInt(dataRow(StringTable.GetString(-943540193)))
						.Item(StringTable.GetString(-943586359)).Value = CLng(.Item(StringTable.GetString(-943586359)).Value) + duration
						.Item(StringTable.GetString(-943583506)).Tag = 1
					End With
					' The Long id goes on the row Tag of the grid's last row, which is the row
					' just filled.
					.Filtro.Rows(.Filtro.RowCount - 1).Tag = CLng(dataRow(StringTable.GetString(-943717056)))

				End With
			Next
		End Using

		AppGlobals.Functions.TerminarProgreso()

		' Here ClearFilters takes False, unlike the True call made at the start when settings
		' changed.
		ClearFilters(False)

		' A count of 0 is skipped, which avoids dividing by zero. Quantity and amount are
		' divided as Decimal values, keeping their fractions. For example, 10.6 over 2 rows
		' gives 5.3.
		For Each gridRow As DataGridViewRow In GetDataGridView().Rows
			If CLng(gridRow.Cells(StringTable.GetString(-943711212)).Value) > 0 Then
				With gridRow.Cells
					.Item(StringTable.GetString(-943540179)).Value = CDec(gridRow.Cells(StringTable.GetString(-943539922)).Value) / CLng(gridRow.Cells(StringTable.GetString(-943711212)).Value)
					.Item(StringTable.GetString(-943540176)).Value = CDec(gridRow.Cells(StringTable.GetString(-943539821)).Value) / CLng(gridRow.Cells(StringTable.GetString(-943711212)).Value)
					' Both operands here are Long, and VB's / returns a Double, so 7 over 2 gives
					' 3.5 instead of a truncated 3.
					.Item(StringTable.GetString(-943585003)).Value = CLng(gridRow.Cells(StringTable.GetString(-943585003)).Value) / CLng(gridRow.Cells(StringTable.GetString(-943711212)).Value)
				End With
			End If
		Next

		' Total lines are added after the averages are computed. Row filling through FillTotalRows
		' runs only for an actual grouping, not for totalType 1.
		AddTotalLines()

		If totalType <> 1 Then
			FillTotalRows()
		End If

		' In each group's grid, the time column is turned into hour text on every row tagged 1,
		' and on the grid's last row whatever its tag. CByte of an unset Tag gives 0.
		For Each filter As celTotalFiltro In _totalFilters
			With filter
				For Each filterRow As DataGridViewRow In .Filtro.Rows
					With filterRow.Cells
						If (
							CByte(.Item(StringTable.GetString(-943583506)).Tag) = 1 Or
							filterRow.Index = filter.Filtro.RowCount - 1) Then
							.Item(StringTable.GetString(-943583506)).Value =
								AppGlobals.Functions.MostrarTiempo(Val(.Item(StringTable.GetString(-943583506)).Value), grTipoTiempo.MostrarHoras)
						End If
					End With
				Next

			End With
		Next

		' Every row of the main grid, including the total lines added above, has these two columns
		' converted with MostrarDias. Val reads the numeric prefix of the current cell text.
		For Each totalRow As DataGridViewRow In GetDataGridView().Rows
			With totalRow.Cells
				.Item(StringTable.GetString(-943585003)).Value =
					AppGlobals.Functions.MostrarTiempo(Val(.Item(StringTable.GetString(-943585003)).Value), grTipoTiempo.MostrarDias)
				.Item(StringTable.GetString(-943583506)).Value =
					AppGlobals.Functions.MostrarTiempo(Val(.Item(StringTable.GetString(-943583506)).Value), grTipoTiempo.MostrarDias)
			End With
		Next

		' This ends the layout suspension begun by SetLayoutSuspended(1) before the query ran.
		SetLayoutSuspended(2)

	End Sub

End Class
