Imports DrataLor.Estructuras

Partial Public NotInheritable Class LineCaptureControl
    Inherits UserControl

    ''' <summary>
    ''' Aplicar False reloads stored rows from the database; Aplicar True keeps the current grid
    ''' rows and only reads the last date from them. Titulo must be True for any new rows to be
    ''' generated. The method returns silently when the control is disposed, the grid has no columns
    ''' yet, or the period text boxes do not convert to integers.
    ''' </summary>
    Public Sub RefreshGrid(ByVal Aplicar As Boolean, ByVal Titulo As Boolean)
        If Me.IsDisposed Then Return
        If GetDataGridView01().ColumnCount = 0 Then Return

        Dim NumSesion As Integer
        Dim Proximo As Date
        Dim FechaProx As Date
        Dim MsjNueva As String
        Dim MsjCopiar As String
        Dim NumPeriodos As Integer
        Dim NumCiclos As Integer
        Dim PlazoSesion As Integer

        Dim Lts As Boolean
        Dim Ltp As Boolean
        Dim Cnl As Boolean
        Dim Adc As Boolean

        Dim xDR As DataRow

        Dim Fila As DataGridViewCellCollection

        Dim fcb As DataGridView

        Dim MsjMayor As String

        ' Server time is used instead of the local clock. It drives the five-day window for
        ' Material/Producto rows and is the starting PlazoLimite when no stored row sets it.
        Dim HoraActual As Date = AppGlobals.Connection.HoraServidor()
        Dim PlazoLimite As Date = HoraActual

        Dim dtb As DataTable
        Dim Acc As Boolean
        Dim res As DataTable
        Dim XDA As DataRow

        Dim DRw As DataGridViewRow

        ' Messages are fetched once, before the row loop. Message numbers 11/12 versus 7/8 choose
        ' different copy and second-action texts for appointment, meeting and CRM follow-up
        ' events.
        MsjNueva = AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, StringDecoder.GetString(-943416458), 5, String.Empty)
        Select Case Me._eventType
            Case srTipoEvento.Cita, srTipoEvento.Reunion, srTipoEvento.SeguimientoCRM
                MsjCopiar = AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, StringDecoder.GetString(-943416458), 11, String.Empty)
                MsjMayor = AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, StringDecoder.GetString(-943416458), 12, String.Empty)
            Case Else
                MsjCopiar = AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, StringDecoder.GetString(-943416458), 7, String.Empty)
                MsjMayor = AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, StringDecoder.GetString(-943416458), 8, String.Empty)
        End Select

        ' The weekly and semimonthly modes ignore both text boxes and fix the period and day to 1.
        ' Non-numeric text makes CInt throw, and the refresh is abandoned before the grid is
        ' touched.
        Try
            If GetTertiaryRadio().Checked Or GetSecondaryRadio().Checked Then
                PlazoSesion = 1
                NumPeriodos = 1
            Else
                NumPeriodos = CInt(GetTextBox01().Text)
                PlazoSesion = CInt(GetTextBox02().Text)
            End If
        Catch
            Return
        End Try
        ' New Date throws for day 0, so a zero day is raised to 1 before it is used in monthly
        ' mode.
        If PlazoSesion = 0 Then PlazoSesion = 1

        ' Shrinking ColumnCount removes columns from the end, which drops the per-detail columns
        ' added by an earlier refresh. They are added again below as detail rows are found.
        GetDataGridView01().ColumnCount = 9

        ' Proximo is the exclusive end for generated rows: the day after _closedAt. For meetings
        ' with CheckBox02 ticked it is pushed out further, by NumPeriodos months in monthly mode
        ' or one week in weekly mode. For example, _closedAt 2024-03-10 in monthly mode with
        ' NumPeriodos 2 gives 2024-05-11.
        Proximo = DateAdd(DateInterval.Day, 1, Me._closedAt)
        If Me._eventType = srTipoEvento.Reunion And GetCheckBox02().Checked Then
            If GetRadioButton01().Checked Then Proximo = DateAdd(DateInterval.Month, NumPeriodos, Proximo)
            If GetTertiaryRadio().Checked Then Proximo = DateAdd(DateInterval.WeekOfYear, 1, Proximo)
            If GetSecondaryRadio().Checked Then
                Proximo = DateAdd(DateInterval.Month, 0.5, Proximo)
                Proximo = DateAdd(DateInterval.Day, 15, Proximo)
            End If
        End If

        ' The code box is normalised to a whole number and written back. Its value seeds
        ' NumSesion, which then rises by one for every kept stored row and every generated row.
        Dim txtSesiones As TextBox = GetCodeTextBox()
        Dim Sesiones As Object = AppGlobals.Functions.FormatoValor(txtSesiones, tvTipoCampo.Numerico, 0)
        SetCodeTextBox(txtSesiones)
        ' CInt throws OverflowException when the formatted value is outside the Integer range.
        NumSesion = CInt(Sesiones)
        ' Lts and Ltp are latches that turn on once a row has been given the copy or second-action
        ' button. For event types with no permission check, Cnl stays False, which keeps both
        ' button texts empty.
        Lts = False
        Ltp = False
        Cnl = False
        Select Case Me._eventType
            Case srTipoEvento.Material, srTipoEvento.Producto
                Cnl = LicenseManager.HasPermission(StringDecoder.GetString(-943519982), Me._ownerId)
            Case srTipoEvento.Invitacion, srTipoEvento.Reunion, srTipoEvento.SeguimientoCRM
                Cnl = LicenseManager.HasPermission(StringDecoder.GetString(-943422763), Me._ownerId)
            Case srTipoEvento.Cita
                Cnl = LicenseManager.HasPermission(StringDecoder.GetString(-943420150), Me._ownerId)
        End Select

        ' Stored rows for RecordId are read in query order. The grid is first sized to the whole
        ' result and trimmed afterwards to the rows actually kept.
        If Not Aplicar Then
            dtb = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943420126) & Me.RecordId & StringDecoder.GetString(-943419989), True)
            Try
                ' Progress is started with the full result count and advanced once per stored row,
                ' whether or not the row is kept.
                GetDataGridView01().RowCount = dtb.Rows.Count
                Dim r As Integer = 0
                AppGlobals.Functions.IniciarProgreso(1, True, GetDataGridView01().RowCount, Me.FindForm)

                For Each xDR In dtb.Rows
                    AppGlobals.Functions.Avanzar()

                    ' A stored row is kept when the RadioButton01/02, weekly or semimonthly mode
                    ' is selected. In RadioButton03/04 modes it is kept only when its flag column
                    ' is 1. A row that is not kept gets a statement executed for its record id in
                    ' the Else branch and takes no grid row.
                    If ((GetRadioButton03().Checked Or GetRadioButton04().Checked) And CByte(xDR.Item(StringDecoder.GetString(-943714825))) = 1) Or _
                        (GetRadioButton01().Checked Or GetRadioButton02().Checked Or GetTertiaryRadio().Checked Or GetSecondaryRadio().Checked) Then
                        ' Acc starts True and is cleared when the record has detail rows. Adc
                        ' starts True and is cleared when the follow-up lookup finds a record.
                        ' Both drive the button decisions further down.
                        Acc = True
                        Adc = True
                        Fila = GetDataGridView01().Rows(r).Cells

                        Fila.Item(StringDecoder.GetString(-943422788)).Value = xDR.Item(StringDecoder.GetString(-943715301))
                        Fila.Item(StringDecoder.GetString(-943597260)).Value = xDR.Item(StringDecoder.GetString(-943718184))

                        ' The flag value is kept in the cell Tag so the later check can tell
                        ' flagged rows apart. It is overwritten with 0 when neither detail rows
                        ' nor a follow-up record were found.
                        Fila.Item(StringDecoder.GetString(-943422469)).Tag = CByte(xDR.Item(StringDecoder.GetString(-943714825)))
                        Fila.Item(StringDecoder.GetString(-943578082)).Value = Nothing
                        Fila.Item(StringDecoder.GetString(-943422961)).Value = CByte(xDR.Item(StringDecoder.GetString(-943704759))) = 1
                        Fila.Item(StringDecoder.GetString(-943422957)).Value = CByte(xDR.Item(StringDecoder.GetString(-943703114))) = 1

                        If CByte(xDR.Item(StringDecoder.GetString(-943714825))) = 1 Then
                            Fila.Item(StringDecoder.GetString(-943422469)).Value = xDR.Item(StringDecoder.GetString(-943714845))
                        Else
                            Fila.Item(StringDecoder.GetString(-943422469)).Value = Nothing
                        End If

                        ' The new-entry button cell's Mostrado flag is set only for rows whose
                        ' flag column is 0.
                        DirectCast(Fila.Item(StringDecoder.GetString(-943422485)), DataGridViewDisableButtonCell).Mostrado = CByte(xDR.Item(StringDecoder.GetString(-943714825))) = 0

                        Select Case Me._eventType
                            Case srTipoEvento.Reunion, srTipoEvento.Material, srTipoEvento.Producto, srTipoEvento.SeguimientoCRM
                                ' Each detail row fills a currency column named by a prefix plus a
                                ' 1-based index. A column is added only the first time that index
                                ' is needed, so the record with the most detail rows sets how many
                                ' columns exist, and records with fewer leave their later dynamic
                                ' cells unset.
                                Dim SQL_Deta As String = StringDecoder.GetString(-943419978) & 202 & StringDecoder.GetString(-943493168) & 3 & StringDecoder.GetString(-943717017) & 2 & StringDecoder.GetString(-943420275) & CStr(xDR.Item(StringDecoder.GetString(-943717056))) & StringDecoder.GetString(-943420267)
                                Dim dta As DataTable = AppGlobals.Connection.Consultar(SQL_Deta, True)
                                Try
                                    Dim Cln As Integer = 1
                                    For Each XDrD As DataRow In dta.Rows
                                        If Not GetDataGridView01().Columns.Contains(StringDecoder.GetString(-943422803) & Cln) Then
                                            fcb = GetDataGridView01()
                                            AppGlobals.AddGridColumn(Me.Nombre, fcb, StringDecoder.GetString(-943422803) & Cln, 4, 80, DataGridViewContentAlignment.BottomRight, tvTipoCampo.Moneda, 0, String.Empty)
                                            SetDataGridView01(fcb)
                                        End If

                                        Fila.Item(StringDecoder.GetString(-943422803) & Cln).Value = XDrD.Item(StringDecoder.GetString(-943420223))
                                        Fila.Item(StringDecoder.GetString(-943422803) & Cln).Tag = CLng(XDrD.Item(StringDecoder.GetString(-943577027)))
                                        Cln = Cln + 1
                                        ' Acc is cleared on the first detail row, so Acc still
                                        ' True after the loop means the record had no detail.
                                        Acc = False
                                    Next
                                Finally
                                    If Not dta Is Nothing Then dta.Dispose()
                                End Try
                                ' Meeting and follow-up records with no detail rows and both flag
                                ' columns at 1 get a statement executed against their record id.
                                If Acc And (Me._eventType = srTipoEvento.Reunion Or Me._eventType = srTipoEvento.SeguimientoCRM) Then
                                    If CByte(xDR.Item(StringDecoder.GetString(-943704759))) = 1 And CByte(xDR.Item(StringDecoder.GetString(-943716328))) = 1 Then AppGlobals.Connection.Ejecutar(StringDecoder.GetString(-943420208) & CLng(xDR.Item(StringDecoder.GetString(-943717056))) & StringDecoder.GetString(-943703518), False)
                                End If
                        End Select

                        ' Only the first row of this lookup is used: its value and id go into a
                        ' cell, and Adc is cleared to mark that a follow-up record exists.
                        res = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943419638) & CStr(xDR.Item(StringDecoder.GetString(-943717056))) & StringDecoder.GetString(-943419545) & 5 & StringDecoder.GetString(-943419512) & 7 & StringDecoder.GetString(-943695351), True)
                        Try
                            If res.Rows.Count > 0 Then
                                XDA = res.Rows(0)
                                Fila.Item(StringDecoder.GetString(-943578082)).Value = XDA.Item(StringDecoder.GetString(-943531141))
                                Fila.Item(StringDecoder.GetString(-943578082)).Tag = CLng(XDA.Item(StringDecoder.GetString(-943717056)))
                                Adc = False
                            End If
                        Finally
                            If Not res Is Nothing Then res.Dispose()
                        End Try

                        Dim objetrev As objCaptura.Captura.capLinea
                        Dim BandaParc As Byte
                        Dim idProducto As Long
                        Dim idArticulo As Long

                        ' For Material/Producto, BandaParc becomes 1 when a capture line holding
                        ' an object has no stored amount for this record, or a stored amount below
                        ' the line's value. The first such line ends the scan, and the Finally
                        ' still disposes the table when Exit For leaves the Try.
                        Select Case Me._eventType
                            Case srTipoEvento.Material, srTipoEvento.Producto
                                BandaParc = 0
                                For Each objetrev In Me.capPartidas.Lineas
                                    If Not objetrev.Objeto Is Nothing Then
                                        idProducto = DirectCast(objetrev.Objeto, celPartida).IndiceProducto
                                        idArticulo = DirectCast(objetrev.Objeto, celPartida).IndiceGrupoCompatible

                                        res = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943518200) & 202 & StringDecoder.GetString(-943493168) & 3 & StringDecoder.GetString(-943717017) & 2 & StringDecoder.GetString(-943493146) & Me._parentId & StringDecoder.GetString(-943493618) & CStr(xDR.Item(StringDecoder.GetString(-943717056))) & StringDecoder.GetString(-943518042) & idArticulo & StringDecoder.GetString(-943518006) & CStr(objetrev.Adicional(StringDecoder.GetString(-943692287))) & StringDecoder.GetString(-943517986), True)
                                        Try
                                            XDA = res.Rows(0)
                                            If XDA.IsNull(StringDecoder.GetString(-943517978)) OrElse CDec(XDA.Item(StringDecoder.GetString(-943519477))) < CDec(objetrev.Valor(StringDecoder.GetString(-943707827))) Then
                                                BandaParc = 1
                                                Exit For
                                            Else
                                                XDA = Nothing
                                            End If
                                        Finally
                                            If Not res Is Nothing Then res.Dispose()
                                        End Try
                                    End If
                                Next

                                ' BandaParc is forced back to 0 when CheckBox01 is ticked in a
                                ' RadioButton01/02, weekly or semimonthly mode and the row date is
                                ' before the server date plus five days. For example, with server
                                ' date 2024-03-10, rows dated up to 2024-03-14 are cleared.
                                If GetCheckBox01().Checked And CDate(Fila.Item(StringDecoder.GetString(-943597260)).Value).Date < HoraActual.Date.AddDays(5) And _
                                    (GetRadioButton01().Checked Or GetRadioButton02().Checked Or GetTertiaryRadio().Checked Or GetSecondaryRadio().Checked) Then BandaParc = 0

                                ' In the RadioButton03/04 modes, Material/Producto rows never
                                ' offer the copy button.
                                If GetRadioButton04().Checked Or GetRadioButton03().Checked Then BandaParc = 0

                                ' The copy text goes only to the first row with BandaParc 1 and
                                ' only when Cnl allows it. Giving it also clears the value of the
                                ' flag-value cell on that row.
                                If BandaParc = 0 Or Lts Or Not Cnl Then
                                    Fila.Item(StringDecoder.GetString(-943419493)).Value = String.Empty

                                Else
                                    Fila.Item(StringDecoder.GetString(-943419493)).Value = MsjCopiar
                                    Fila.Item(StringDecoder.GetString(-943422469)).Value = Nothing
                                End If

                                DirectCast(Fila.Item(StringDecoder.GetString(-943419493)), DataGridViewDisableButtonCell).Mostrado = BandaParc = 1 And Not Lts And Cnl
                                ' Lts is latched after the first such row, so later stored and
                                ' generated rows get an empty copy button.
                                If Not Lts Then Lts = BandaParc = 1
                            Case srTipoEvento.Reunion, srTipoEvento.SeguimientoCRM
                                ' Meetings and follow-ups offer copy on the first row whose first
                                ' flag column is 1 and has no detail rows. They offer the second
                                ' action on the first row whose other flag column is 1 and has no
                                ' follow-up record. Both need Cnl.
                                If CByte(xDR.Item(StringDecoder.GetString(-943704759))) = 0 Or Not Acc Or Lts Or Not Cnl Then
                                    Fila.Item(StringDecoder.GetString(-943419493)).Value = String.Empty
                                Else
                                    Fila.Item(StringDecoder.GetString(-943419493)).Value = MsjCopiar
                                    Fila.Item(StringDecoder.GetString(-943422469)).Value = Nothing
                                End If

                                DirectCast(Fila.Item(StringDecoder.GetString(-943419493)), DataGridViewDisableButtonCell).Mostrado = CByte(xDR.Item(StringDecoder.GetString(-943704759))) = 1 And Acc And Not Lts And Cnl
                                ' The latch is only ever switched on here, never off; it takes
                                ' Acc's value only while it is still False and the flag is 1.
                                If Not Lts And CByte(xDR.Item(StringDecoder.GetString(-943704759))) = 1 Then Lts = Acc

                                If CByte(xDR.Item(StringDecoder.GetString(-943703114))) = 0 Or Not Adc Or Ltp Or Not Cnl Then
                                    Fila.Item(StringDecoder.GetString(-943419498)).Value = String.Empty
                                Else
                                    Fila.Item(StringDecoder.GetString(-943419498)).Value = MsjMayor
                                    Fila.Item(StringDecoder.GetString(-943422469)).Value = Nothing
                                End If

                                DirectCast(Fila.Item(StringDecoder.GetString(-943419498)), DataGridViewDisableButtonCell).Mostrado = CByte(xDR.Item(StringDecoder.GetString(-943703114))) = 1 And Adc And Not Ltp And Cnl
                                If Not Ltp And CByte(xDR.Item(StringDecoder.GetString(-943703114))) = 1 Then Ltp = Adc

                            ' Invitations and appointments use only the second-action button,
                            ' offered on the first row without a follow-up record.
                            Case srTipoEvento.Invitacion, srTipoEvento.Cita
                                If Not Adc Or Ltp Or Not Cnl Then
                                    Fila.Item(StringDecoder.GetString(-943419498)).Value = String.Empty
                                Else
                                    Fila.Item(StringDecoder.GetString(-943419498)).Value = MsjMayor
                                    Fila.Item(StringDecoder.GetString(-943422469)).Value = Nothing
                                End If

                                DirectCast(Fila.Item(StringDecoder.GetString(-943419498)), DataGridViewDisableButtonCell).Mostrado = Adc And Not Ltp And Cnl
                                If Not Ltp Then Ltp = Adc
                        End Select

                        ' Rows with neither detail rows nor a follow-up record lose their flag in
                        ' the Tag, so they get the new-entry text below even when their flag
                        ' column was 1.
                        If Adc And Acc Then
                            Fila.Item(StringDecoder.GetString(-943422469)).Tag = 0
                        End If

                        If CByte(Fila.Item(StringDecoder.GetString(-943422469)).Tag) = 1 Then 'Es Un Segumiento Realizado (Se busco previo para verificar si se deben autorizar las oportunidades)
                            Fila.Item(StringDecoder.GetString(-943422485)).Value = String.Empty
                        Else
                            Fila.Item(StringDecoder.GetString(-943422485)).Value = MsjNueva
                            ' When the new-entry text is given to a row whose flag column is 1, a
                            ' statement is executed for that record id.
                            If CByte(xDR.Item(StringDecoder.GetString(-943714825))) = 1 Then AppGlobals.Connection.Ejecutar(StringDecoder.GetString(-943419459) & CLng(xDR.Item(StringDecoder.GetString(-943717056))) & StringDecoder.GetString(-943703518), False)
                        End If

                        ' After the loop, PlazoLimite holds the date of the last kept stored row.
                        ' It stays at the server time when no row is kept.
                        PlazoLimite = CDate(xDR.Item(StringDecoder.GetString(-943718184)))
                        Fila = Nothing
                        ' Stored rows carry their record id in the row Tag, while generated rows
                        ' carry 0, which is how the two kinds can be told apart.
                        GetDataGridView01().Rows(r).Tag = CLng(xDR.Item(StringDecoder.GetString(-943717056)))
                        r = r + 1
                        NumSesion = NumSesion + 1
                    Else
                        AppGlobals.Connection.Ejecutar(StringDecoder.GetString(-943493580) & CLng(xDR.Item(StringDecoder.GetString(-943717056))) & StringDecoder.GetString(-943703518), False)
                    End If
                Next
                ' Trims the rows that were reserved for skipped records, since r counts only kept
                ' rows.
                GetDataGridView01().RowCount = r
                AppGlobals.Functions.TerminarProgreso()

            Finally
                If Not dtb Is Nothing Then dtb.Dispose()
            End Try
        Else
            ' With Aplicar True the rows stay as they are, and PlazoLimite becomes the date in the
            ' last grid row, or the server time if the grid is empty.
            For Each DRw In GetDataGridView01().Rows
                PlazoLimite = CDate(DRw.Cells.Item(StringDecoder.GetString(-943596565)).Value)
            Next
        End If

        ' Generation runs only in the monthly (RadioButton01), semimonthly (SecondaryRadio) and
        ' weekly (TertiaryRadio) modes; the other modes keep only the stored rows.
        Dim NewRow As Boolean = False
        If GetRadioButton01().Checked Or GetSecondaryRadio().Checked Or GetTertiaryRadio().Checked Then
            FechaProx = Me._dateFrom

            ' Monthly mode anchors on day PlazoSesion of _dateFrom's month, clamped to that
            ' month's length. For example, PlazoSesion 31 with _dateFrom in February 2023 gives
            ' 2023-02-28.
            If GetRadioButton01().Checked Then
                NumCiclos = PlazoSesion
                If NumCiclos > Date.DaysInMonth(FechaProx.Year, FechaProx.Month) Then
                    NumCiclos = Date.DaysInMonth(FechaProx.Year, FechaProx.Month)
                End If
                FechaProx = New Date(FechaProx.Year, FechaProx.Month, NumCiclos)
            End If

            ' Weekly mode steps back from _dateFrom to the most recent day whose DayOfWeek equals
            ' the combo box index (0 is Sunday). For example, index 1 from Thursday 2024-03-14
            ' gives Monday 2024-03-11.
            If GetTertiaryRadio().Checked Then
                FechaProx = Me._dateFrom
                While Not FechaProx.DayOfWeek = GetTypeComboBox().SelectedIndex
                    FechaProx = FechaProx.AddDays(-1)
                End While
            End If

            ' Semimonthly mode snaps to the 1st for days 1 to 15 and to the 16th otherwise.
            If GetSecondaryRadio().Checked Then
                If FechaProx.Day < 16 Then
                    FechaProx = New Date(FechaProx.Year, FechaProx.Month, 1)
                Else
                    FechaProx = New Date(FechaProx.Year, FechaProx.Month, 16)
                End If
            End If

            ' Monthly mode requires NumPeriodos above 0. Adding zero months and resetting the day
            ' would leave FechaProx unchanged, and neither loop below would end.
            If (NumPeriodos > 0 Or GetTertiaryRadio().Checked Or GetSecondaryRadio().Checked) And Titulo Then
                ' This loop skips forward past PlazoLimite so new rows continue after the last
                ' stored or shown row. The day is recomputed from PlazoSesion at each step, so a
                ' short month does not shift the anchor: 2024-01-31 plus one month is 2024-02-29,
                ' and the next step returns to 2024-03-31.
                While FechaProx.Date <= PlazoLimite
                    If GetRadioButton01().Checked Then
                        FechaProx = DateAdd(DateInterval.Month, NumPeriodos, FechaProx)
                        NumCiclos = PlazoSesion
                        If NumCiclos > Date.DaysInMonth(FechaProx.Year, FechaProx.Month) Then
                            NumCiclos = Date.DaysInMonth(FechaProx.Year, FechaProx.Month)
                        End If
                        FechaProx = New Date(FechaProx.Year, FechaProx.Month, NumCiclos)
                    End If

                    If GetTertiaryRadio().Checked Then
                        FechaProx = DateAdd(DateInterval.WeekOfYear, 1, FechaProx)
                    End If

                    If GetSecondaryRadio().Checked Then
                        If FechaProx.Day < 16 Then
                            FechaProx = New Date(FechaProx.Year, FechaProx.Month, 16)
                        Else
                            FechaProx = FechaProx.AddMonths(1)
                            FechaProx = New Date(FechaProx.Year, FechaProx.Month, 1)
                        End If
                    End If
                End While

                ' Rows are appended only while FechaProx is before Proximo, so no generated row
                ' falls on or after that date.
                While FechaProx.Date < Proximo
                    GetDataGridView01().RowCount += 1
                    NewRow = True
                    Fila = GetDataGridView01().Rows(GetDataGridView01().Rows.Count - 1).Cells

                    Fila.Item(StringDecoder.GetString(-943422788)).Value = NumSesion
                    Fila.Item(StringDecoder.GetString(-943597260)).Value = FechaProx
                    Fila.Item(StringDecoder.GetString(-943422469)).Tag = 0
                    Fila.Item(StringDecoder.GetString(-943422485)).Value = MsjNueva

                    ' On generated rows, the button texts depend only on the latches and Cnl. The
                    ' Select below then sets both latches, so only the first generated row can
                    ' receive the texts.
                    If Lts Or Not Cnl Then
                        Fila.Item(StringDecoder.GetString(-943419493)).Value = String.Empty
                    Else
                        Fila.Item(StringDecoder.GetString(-943419493)).Value = MsjCopiar
                    End If

                    If Ltp Or Not Cnl Then
                        Fila.Item(StringDecoder.GetString(-943419498)).Value = String.Empty
                    Else
                        Fila.Item(StringDecoder.GetString(-943419498)).Value = MsjMayor
                    End If

                    Fila.Item(StringDecoder.GetString(-943578082)).Value = Nothing
                    Fila.Item(StringDecoder.GetString(-943422469)).Value = Nothing
                    DirectCast(Fila.Item(StringDecoder.GetString(-943422485)), DataGridViewDisableButtonCell).Mostrado = True

                    ' For meetings, a row with NumSesion 1 or lower gets one flag cell False and
                    ' its second-action Mostrado False, yet Ltp is still latched. Other event
                    ' types set both flag cells True.
                    Select Case Me._eventType
                        Case srTipoEvento.Reunion
                            Fila.Item(StringDecoder.GetString(-943422957)).Value = NumSesion > 1
                            Fila.Item(StringDecoder.GetString(-943422961)).Value = True
                            DirectCast(Fila.Item(StringDecoder.GetString(-943419493)), DataGridViewDisableButtonCell).Mostrado = Not Lts And Cnl
                            Lts = True
                            DirectCast(Fila.Item(StringDecoder.GetString(-943419498)), DataGridViewDisableButtonCell).Mostrado = (NumSesion > 1) And Not Ltp And Cnl
                            Ltp = True
                        Case Else
                            Fila.Item(StringDecoder.GetString(-943422957)).Value = True
                            Fila.Item(StringDecoder.GetString(-943422961)).Value = True
                            DirectCast(Fila.Item(StringDecoder.GetString(-943419493)), DataGridViewDisableButtonCell).Mostrado = Not Lts And Cnl
                            Lts = True
                            DirectCast(Fila.Item(StringDecoder.GetString(-943419498)), DataGridViewDisableButtonCell).Mostrado = Not Ltp And Cnl
                            Ltp = True
                    End Select

                    ' Dynamic detail columns are found by their name prefix and cleared, so
                    ' generated rows carry no amounts.
                    For Each vc As DataGridViewColumn In GetDataGridView01().Columns
                        If vc.Name.Contains(StringDecoder.GetString(-943422803)) Then Fila.Item(vc.Name).Value = Nothing
                    Next
                    Fila = Nothing

                    ' A row Tag of 0 marks the row as generated, with no stored record behind it.
                    GetDataGridView01().Rows(GetDataGridView01().Rows.Count - 1).Tag = 0

                    ' Each appended row advances the date with the same stepping used to skip past
                    ' PlazoLimite, so spacing stays consistent across both loops.
                    If GetRadioButton01().Checked Then
                        FechaProx = DateAdd(DateInterval.Month, NumPeriodos, FechaProx)
                        NumCiclos = PlazoSesion
                        If NumCiclos > Date.DaysInMonth(FechaProx.Year, FechaProx.Month) Then
                            NumCiclos = Date.DaysInMonth(FechaProx.Year, FechaProx.Month)
                        End If
                        FechaProx = New Date(FechaProx.Year, FechaProx.Month, NumCiclos)
                    End If

                    If GetTertiaryRadio().Checked Then
                        FechaProx = DateAdd(DateInterval.WeekOfYear, 1, FechaProx)
                    End If

                    ' Semimonthly stepping alternates 1st, 16th, 1st of the next month; for
                    ' example, 2024-03-16 becomes 2024-04-01.
                    If GetSecondaryRadio().Checked Then
                        If FechaProx.Day < 16 Then
                            FechaProx = New Date(FechaProx.Year, FechaProx.Month, 16)
                        Else
                            FechaProx = FechaProx.AddMonths(1)
                            FechaProx = New Date(FechaProx.Year, FechaProx.Month, 1)
                        End If
                    End If

                    NumSesion = NumSesion + 1
                End While
            End If
        End If

        ' When rows were generated and CheckBox02 is ticked, the last row's flag cell is turned
        ' off.
        If NewRow And GetCheckBox02().Checked Then GetDataGridView01().Rows(GetDataGridView01().Rows.Count - 1).Cells.Item(StringDecoder.GetString(-943422961)).Value = False
        ' Each capture line gets one value recomputed as the grid's row count times another of its
        ' values, for example 4 rows × 12.50 = 50.00. This runs on every refresh that gets this
        ' far, whether or not rows were generated.
        For Each xCLi As objCaptura.Captura.capLinea In Me.capPartidas.Lineas
            xCLi.Valor(StringDecoder.GetString(-943706520)) = GetDataGridView01().RowCount * CDec(xCLi.Valor(StringDecoder.GetString(-943707827)))
        Next
    End Sub

End Class
