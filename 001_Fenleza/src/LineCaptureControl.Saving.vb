' SaveSchedule stores a capture screen in three passes: one header record, one detail record per
' grid row, and one line record per entry in capPartidas. Each pass queries a DataTable through
' AppGlobals.Connection, reuses the matching row or appends one filled with defaults, copies
' values from the controls and calls Guardar. The header must be saved first, because the RecordId
' read back from it is used to build the detail and line queries. Between the detail and line
' passes, each detail record's agenda entries are deleted and, depending on event type, date,
' flags and radio buttons, created again for users loaded from two clsLineaFlujoTrabajo objects.
' HandleActionClick sends a button click to ExecuteAction with the button's Tag.
Imports DrataLor
Imports DrataLor.Estructuras

Partial Public NotInheritable Class LineCaptureControl
    Inherits UserControl

#Region "Campos"

#End Region

#Region "Propiedades"

#End Region

    ''' <summary>
    ''' parentId and branchCode are stored in _parentId and _branchCode before any work, and the
    ''' later passes read the fields rather than the arguments. scheduleEnabled only decides whether
    ''' agenda entries may be created again. When it is False, every branch below only deletes them.
    ''' </summary>
    Public Sub SaveSchedule(ByVal parentId As Long, ByVal branchCode As Long, ByVal scheduleEnabled As Boolean)

        Dim foundLines() As DataRow
        Dim headerRow, detailRow, scheduleRow, lineRow As DataRow
        Dim tempTable As DataTable

        Dim captureLine As objCaptura.Captura.capLinea
        Dim headerTable, detailTable As DataTable
        Dim hasNoGridRow As Byte

        Dim lineTable As DataTable
        Dim item As celPartida
        Dim orderWorkflow, sellerWorkflow As clsLineaFlujoTrabajo
        Dim deliveryDate As Date
        Dim cells As DataGridViewCellCollection
        Dim priority As Byte
        Dim gridRow As DataGridViewRow
        Dim foundDetails As DataRow()
        Dim lineNumber As Integer
        Dim orderTextBox As TextBox

        Dim scheduleGridRow As DataGridViewRow
        Dim seriesLine As objCaptura.Captura.capLinea
        Dim maxDifferenceDays As Integer

        ' The server time is read once, so every detail row is compared against the same date,
        ' taken from the server and not from the local clock.
        Dim serverTime As Date = AppGlobals.Connection.HoraServidor()

        _parentId = parentId
        _branchCode = branchCode

        ' Val gives 0 for empty or non-numeric text and reads only the leading digits, so "3 days"
        ' becomes 3. This value is the number of days subtracted in the
        ' PedidoVentaCambiarFechaFactura case.
        maxDifferenceDays = Val(GetMaxDifferenceTextBox().Text)

        ' The query is built from the current RecordId. When RecordId matches no record the table
        ' is empty and a new header row is created below.
        headerTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943422533) & RecordId, StringDecoder.GetString(-943681577), True, True)

        Try

            ' A new row is added to the table before ValoresPredeterminados runs, so the defaults
            ' land in a row the table already holds. Parent id and event type are written only at
            ' creation, so an existing header keeps its original values.
            If headerTable.Rows.Count = 0 Then
                headerRow = headerTable.NewRow
                headerTable.Rows.Add(headerRow)
                tempTable = headerTable
                AppGlobals.Connection.ValoresPredeterminados(tempTable, headerRow)

                headerRow(StringDecoder.GetString(-943717296)) = _parentId
                headerRow(StringDecoder.GetString(-943717029)) = _eventType


            Else
                headerRow = headerTable.Rows(0)

            End If

            ' GuardarCamposVentana runs before the explicit assignments that follow, so for any
            ' column written below, the value left in the row is the one from the assignment.
            AppGlobals.Connection.GuardarCamposVentana(Me, _fieldValues, headerTable, StringDecoder.GetString(-943422498), False)

            headerRow(StringDecoder.GetString(-943700557)) = CLng(GetButton03().Tag)
            headerRow(StringDecoder.GetString(-943634451)) = CLng(GetWarehouseButton().Tag)
            headerRow(StringDecoder.GetString(-943513859)) = GetMoneyDisplay01().IndiceMoneda(0)
            headerRow(StringDecoder.GetString(-943685348)) = GetPaymentMethodControl().IndiceFormaPago
            headerRow(StringDecoder.GetString(-943605856)) = GetPersonControl().IndicePersonal
            ' The type column is written only while the tertiary radio is checked. SelectedIndex +
            ' 1 maps the first item to 1, and no selection (-1) writes 0.
            If GetTertiaryRadio().Checked Then
                headerRow(StringDecoder.GetString(-943717442)) = GetTypeComboBox().SelectedIndex + 1
            End If

            ' With more than 4 licensed terminals the currency comes from the currency control.
            ' Otherwise it repeats the money display value already written a few lines above.
            If LicenseManager.MaxTerminals > 4 Then
                headerRow(StringDecoder.GetString(-943654200)) = GetCurrencyControl().IndiceMoneda(0)
            Else
                headerRow(StringDecoder.GetString(-943654200)) = GetMoneyDisplay01().IndiceMoneda(0)
            End If

            headerRow(StringDecoder.GetString(-943656568)) = GetDeliveryPersonControl().IndicePersonal
            headerRow(StringDecoder.GetString(-943700943)) = GetFiscalCatalogControl().CodigoFiscal
            headerRow(StringDecoder.GetString(-943696601)) = 1

            ' RecordId is read back only after this save, and both later queries depend on it.
            AppGlobals.Connection.Guardar(StringDecoder.GetString(-943681577), True)

            RecordId = headerRow(StringDecoder.GetString(-943717056))

            AppGlobals.Connection.GuardarObservaciones(dcTipoObjeto.ProgramaEntregas, RecordId, GetValueTextBox().Text)

        Finally

            ' The header table is disposed even if a control read or the save throws. The
            ' exception still propagates, so the detail and line passes do not run.
            If headerTable Is Nothing = False Then

                headerTable.Dispose()
            End If

        End Try

        orderTextBox = GetCodeTextBox()
        ' The number starts at the code box value and increases by one for each grid row.
        lineNumber = CInt(AppGlobals.Functions.FormatoValor(orderTextBox, tvTipoCampo.Numerico_Decimales, 0))
        SetCodeTextBox(orderTextBox)

        ' Detail records are loaded for the RecordId just saved, so a new header starts with an
        ' empty detail table.
        detailTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943513865) & RecordId, StringDecoder.GetString(-943681577), True, True)

        Try
            ' Each grid row's Tag holds its detail record id. A row is found by that id, and when
            ' none matches a new record is created with owner, event type and parent.
            For Each gridRow In GetDataGridView01().Rows

                foundDetails = detailTable.Select(StringDecoder.GetString(-943692633) & CStr(gridRow.Tag))

                cells = gridRow.Cells

                If foundDetails.Length = 0 Then
                    detailRow = detailTable.NewRow
                    detailTable.Rows.Add(detailRow)
                    tempTable = detailTable
                    AppGlobals.Connection.ValoresPredeterminados(tempTable, detailRow)
                    detailRow(StringDecoder.GetString(-943717296)) = _ownerId
                    detailRow(StringDecoder.GetString(-943717029)) = _eventType
                    detailRow(StringDecoder.GetString(-943700982)) = _parentId
                Else
                    detailRow = foundDetails(0)
                End If

                ' The date, header link and line number are rewritten only while this flag column
                ' is 0. Once the flag is nonzero those values stay as they are, and only the two
                ' checkbox flags below keep changing. lineNumber still advances for such rows, so
                ' a later row's number never depends on whether an earlier row was frozen.
                If CByte(detailRow(StringDecoder.GetString(-943714825))) = 0 Then
                    detailRow(StringDecoder.GetString(-943718184)) = cells(StringDecoder.GetString(-943596565)).Value
                    ' The grid date is stored three ways: the full value, its Date part, and
                    ' formatted text from AppGlobals.FormatDateText, all read back from the same
                    ' column.
                    detailRow(StringDecoder.GetString(-943714849)) = CDate(detailRow(StringDecoder.GetString(-943718184))).Date
                    detailRow(StringDecoder.GetString(-943714839)) = AppGlobals.FormatDateText(CDate(detailRow(StringDecoder.GetString(-943718184))))
                    detailRow(StringDecoder.GetString(-943513859)) = RecordId
                    detailRow(StringDecoder.GetString(-943715301)) = lineNumber
                End If

                ' The two checkbox cells are stored as bytes 1 or 0. In the
                ' PedidoVentaCambiarFechaFactura case they later choose which agenda entry is
                ' created.
                detailRow(StringDecoder.GetString(-943704759)) = CByte(IIf(CBool(cells(StringDecoder.GetString(-943422961)).Value), 1, 0))
                detailRow(StringDecoder.GetString(-943703114)) = CByte(IIf(CBool(cells(StringDecoder.GetString(-943422957)).Value), 1, 0))

                ' Each row is saved with False inside the loop and the whole table once more with
                ' True after it. The line pass uses the same pattern.
                AppGlobals.Connection.Guardar(StringDecoder.GetString(-943681577), False)

                ' The saved id is written back to the Tag, so the next save finds this record
                ' instead of inserting a duplicate.
                gridRow.Tag = CLng(detailRow(StringDecoder.GetString(-943717056)))

                cells = Nothing
                lineNumber = lineNumber + 1
            Next

            AppGlobals.Connection.Guardar(StringDecoder.GetString(-943681577), True)

            ' Both workflows are built once before the loop. Their UsuariosProgramados lists are
            ' the recipients: the order workflow for ActividadPendiente entries, and the seller
            ' workflow, keyed by the GetButton03 Tag, for CotizacionVenta entries.
            orderWorkflow = New clsLineaFlujoTrabajo(_ownerId, 16, 2, 1, 202, 0, AppGlobals.Connection)
            sellerWorkflow = New clsLineaFlujoTrabajo(_ownerId, CLng(GetButton03().Tag), 601, 0, AppGlobals.Connection)

            orderWorkflow.CargarUsuariosProgramados(0, 0)
            sellerWorkflow.CargarUsuariosProgramados(0, 0)

            ' The progress bar is sized to the detail row count and advances once per detail
            ' record.
            AppGlobals.Functions.IniciarProgreso(1, True, detailTable.Rows.Count, Me.FindForm)
            ' Every detail record of this header is visited, including records no grid row points
            ' to any more. hasNoGridRow starts at 1 and is cleared only when a grid row with the
            ' same id is found.
            For Each scheduleRow In detailTable.Rows
                hasNoGridRow = 1

                AppGlobals.Functions.Avanzar()
                For Each scheduleGridRow In GetDataGridView01().Rows
                    If CLng(scheduleGridRow.Tag) = CLng(scheduleRow(StringDecoder.GetString(-943717056))) Then
                        deliveryDate = CDate(scheduleGridRow.Cells(StringDecoder.GetString(-943596565)).Value).Date
                        ' Rows dated up to five days before the server date are still scheduled,
                        ' and older ones only lose their entries. With server day D, a delivery on
                        ' D-5 goes through, while D-6 falls to the deletion branch.
                        If deliveryDate.Date >= serverTime.Date.AddDays(-5) Then

                            ' Priority is 2 when the urgent radio is checked and 1 otherwise; the
                            ' initial 0 is always overwritten.
                            priority = 0
                            If GetUrgentRadio().Checked Then
                                priority = 2
                            Else
                                priority = 1
                            End If

                            ' Entries are created only for unfrozen records (flag 0), when
                            ' scheduleEnabled is True and at least one of the four options is
                            ' checked. Each case deletes the old entry of the same kind before
                            ' creating it, so saving again replaces entries instead of duplicating
                            ' them. Event types outside these cases are left untouched.
                            If CByte(scheduleRow(StringDecoder.GetString(-943714825))) = 0 And scheduleEnabled And (GetRadioButton01().Checked Or GetReceivablesCheckBox().Checked Or GetTertiaryRadio().Checked Or GetSecondaryRadio().Checked) Then
                                Select Case _eventType
                                    Case srTipoEvento.ClienteCambioContacto, srTipoEvento.ClienteCambioCobranza
                                        AppGlobals.Connection.BorrarAgenda(CLng(scheduleRow(StringDecoder.GetString(-943717056))), dcTipoObjeto.ActividadPendiente)
                                        AppGlobals.Connection.ProgramarAgenda(_ownerId, CLng(scheduleRow(StringDecoder.GetString(-943717056))), dcTipoObjeto.ActividadPendiente, deliveryDate, orderWorkflow.UsuariosProgramados, String.Empty, priority, dcTipoObjeto.ActividadPendiente, dcTipoObjeto.ActividadPendiente, _branchCode)
                                    Case srTipoEvento.PedidoVenta, srTipoEvento.VentaMostrador
                                        AppGlobals.Connection.BorrarAgenda(CLng(scheduleRow(StringDecoder.GetString(-943717056))), dcTipoObjeto.CotizacionVenta)
                                        AppGlobals.Connection.ProgramarAgenda(_ownerId, CLng(scheduleRow(StringDecoder.GetString(-943717056))), dcTipoObjeto.CotizacionVenta, deliveryDate, sellerWorkflow.UsuariosProgramados, String.Empty, priority, dcTipoObjeto.CotizacionVenta, dcTipoObjeto.CotizacionVenta, _branchCode)
                                    ' Both kinds of entry are deleted here. If check box 02 and
                                    ' the second stored flag are both set, a CotizacionVenta entry
                                    ' is set maxDifferenceDays before delivery: delivery on D with
                                    ' 3 gives D-3, and a negative value moves it later. Otherwise
                                    ' the first flag alone gives an ActividadPendiente entry on
                                    ' the delivery date. With neither, nothing is created.
                                    Case srTipoEvento.PedidoVentaCambiarFechaFactura
                                        AppGlobals.Connection.BorrarAgenda(CLng(scheduleRow(StringDecoder.GetString(-943717056))), dcTipoObjeto.CotizacionVenta)
                                        AppGlobals.Connection.BorrarAgenda(CLng(scheduleRow(StringDecoder.GetString(-943717056))), dcTipoObjeto.ActividadPendiente)
                                        If GetCheckBox02().Checked And CByte(scheduleRow(StringDecoder.GetString(-943703114))) = 1 Then
                                            AppGlobals.Connection.ProgramarAgenda(_ownerId, CLng(scheduleRow(StringDecoder.GetString(-943717056))), dcTipoObjeto.CotizacionVenta, deliveryDate.AddDays(-maxDifferenceDays), sellerWorkflow.UsuariosProgramados, String.Empty, priority, dcTipoObjeto.CotizacionVenta, dcTipoObjeto.CotizacionVenta, _branchCode)
                                        ElseIf CByte(scheduleRow(StringDecoder.GetString(-943704759))) = 1 Then
                                            AppGlobals.Connection.ProgramarAgenda(_ownerId, CLng(scheduleRow(StringDecoder.GetString(-943717056))), dcTipoObjeto.ActividadPendiente, deliveryDate, orderWorkflow.UsuariosProgramados, String.Empty, priority, dcTipoObjeto.ActividadPendiente, dcTipoObjeto.ActividadPendiente, _branchCode)
                                        End If
                                    Case srTipoEvento.OrdenCompraCambiarFechaEstimadaPago
                                        AppGlobals.Connection.BorrarAgenda(CLng(scheduleRow(StringDecoder.GetString(-943717056))), dcTipoObjeto.CotizacionVenta)
                                        AppGlobals.Connection.ProgramarAgenda(_ownerId, CLng(scheduleRow(StringDecoder.GetString(-943717056))), dcTipoObjeto.CotizacionVenta, deliveryDate, sellerWorkflow.UsuariosProgramados, String.Empty, priority, dcTipoObjeto.CotizacionVenta, dcTipoObjeto.CotizacionVenta, _branchCode)

                                End Select

                            ElseIf CByte(scheduleRow(StringDecoder.GetString(-943714825))) = 0 And scheduleEnabled Then

                                ' Scheduling is allowed but none of the four options is checked,
                                ' so existing entries are only removed.
                                Select Case _eventType
                                    Case srTipoEvento.ClienteCambioContacto, srTipoEvento.ClienteCambioCobranza
                                        AppGlobals.Connection.BorrarAgenda(CLng(scheduleRow(StringDecoder.GetString(-943717056))), dcTipoObjeto.ActividadPendiente)
                                    Case srTipoEvento.PedidoVenta, srTipoEvento.VentaMostrador
                                        AppGlobals.Connection.BorrarAgenda(CLng(scheduleRow(StringDecoder.GetString(-943717056))), dcTipoObjeto.CotizacionVenta)
                                    Case srTipoEvento.PedidoVentaCambiarFechaFactura
                                        AppGlobals.Connection.BorrarAgenda(CLng(scheduleRow(StringDecoder.GetString(-943717056))), dcTipoObjeto.CotizacionVenta)
                                        AppGlobals.Connection.BorrarAgenda(CLng(scheduleRow(StringDecoder.GetString(-943717056))), dcTipoObjeto.ActividadPendiente)
                                    Case srTipoEvento.OrdenCompraCambiarFechaEstimadaPago
                                        AppGlobals.Connection.BorrarAgenda(CLng(scheduleRow(StringDecoder.GetString(-943717056))), dcTipoObjeto.CotizacionVenta)

                                End Select
                            Else

                                ' The record is frozen or scheduleEnabled is False, so existing
                                ' entries are removed and none are created.
                                Select Case _eventType
                                    Case srTipoEvento.ClienteCambioContacto, srTipoEvento.ClienteCambioCobranza
                                        AppGlobals.Connection.BorrarAgenda(CLng(scheduleRow(StringDecoder.GetString(-943717056))), dcTipoObjeto.ActividadPendiente)
                                    Case srTipoEvento.PedidoVenta, srTipoEvento.VentaMostrador
                                        AppGlobals.Connection.BorrarAgenda(CLng(scheduleRow(StringDecoder.GetString(-943717056))), dcTipoObjeto.CotizacionVenta)
                                    Case srTipoEvento.PedidoVentaCambiarFechaFactura
                                        AppGlobals.Connection.BorrarAgenda(CLng(scheduleRow(StringDecoder.GetString(-943717056))), dcTipoObjeto.CotizacionVenta)
                                        AppGlobals.Connection.BorrarAgenda(CLng(scheduleRow(StringDecoder.GetString(-943717056))), dcTipoObjeto.ActividadPendiente)
                                    Case srTipoEvento.OrdenCompraCambiarFechaEstimadaPago
                                        AppGlobals.Connection.BorrarAgenda(CLng(scheduleRow(StringDecoder.GetString(-943717056))), dcTipoObjeto.CotizacionVenta)

                                End Select

                            End If

                        Else

                            ' The delivery date is older than the five-day window, so only
                            ' deletion happens.
                            Select Case _eventType
                                Case srTipoEvento.ClienteCambioContacto, srTipoEvento.ClienteCambioCobranza
                                    AppGlobals.Connection.BorrarAgenda(CLng(scheduleRow(StringDecoder.GetString(-943717056))), dcTipoObjeto.ActividadPendiente)
                                Case srTipoEvento.PedidoVenta, srTipoEvento.VentaMostrador
                                    AppGlobals.Connection.BorrarAgenda(CLng(scheduleRow(StringDecoder.GetString(-943717056))), dcTipoObjeto.CotizacionVenta)
                                Case srTipoEvento.PedidoVentaCambiarFechaFactura
                                    AppGlobals.Connection.BorrarAgenda(CLng(scheduleRow(StringDecoder.GetString(-943717056))), dcTipoObjeto.CotizacionVenta)
                                    AppGlobals.Connection.BorrarAgenda(CLng(scheduleRow(StringDecoder.GetString(-943717056))), dcTipoObjeto.ActividadPendiente)
                                Case srTipoEvento.OrdenCompraCambiarFechaEstimadaPago
                                    AppGlobals.Connection.BorrarAgenda(CLng(scheduleRow(StringDecoder.GetString(-943717056))), dcTipoObjeto.CotizacionVenta)

                            End Select
                        End If

                        ' Only the first grid row with a matching Tag is used, and the search
                        ' stops there.
                        hasNoGridRow = 0
                        Exit For

                    End If
                Next



                ' A detail record with no grid row loses its agenda entries, and then a command
                ' built from StringDecoder text with the record id appended is executed on the
                ' connection.
                If hasNoGridRow = 1 Then
                    Select Case _eventType
                        Case srTipoEvento.ClienteCambioContacto, srTipoEvento.ClienteCambioCobranza
                            AppGlobals.Connection.BorrarAgenda(CLng(scheduleRow(StringDecoder.GetString(-943717056))), dcTipoObjeto.ActividadPendiente)
                        Case srTipoEvento.PedidoVenta, srTipoEvento.VentaMostrador
                            AppGlobals.Connection.BorrarAgenda(CLng(scheduleRow(StringDecoder.GetString(-943717056))), dcTipoObjeto.CotizacionVenta)
                        Case srTipoEvento.PedidoVentaCambiarFechaFactura
                            AppGlobals.Connection.BorrarAgenda(CLng(scheduleRow(StringDecoder.GetString(-943717056))), dcTipoObjeto.CotizacionVenta)
                            AppGlobals.Connection.BorrarAgenda(CLng(scheduleRow(StringDecoder.GetString(-943717056))), dcTipoObjeto.ActividadPendiente)
                        Case srTipoEvento.OrdenCompraCambiarFechaEstimadaPago
                            AppGlobals.Connection.BorrarAgenda(CLng(scheduleRow(StringDecoder.GetString(-943717056))), dcTipoObjeto.CotizacionVenta)

                    End Select
                    AppGlobals.Connection.Ejecutar(StringDecoder.GetString(-943493580) & CStr(scheduleRow(StringDecoder.GetString(-943717056))), False)
                End If

            Next
            orderWorkflow.Dispose()
            sellerWorkflow.Dispose()
            AppGlobals.Functions.TerminarProgreso()

        Finally

            If detailTable Is Nothing = False Then
                detailTable.Dispose()
            End If

        End Try

        ' Both button Tags are stored under keys made from the event type and the owner id, so
        ' each event type and owner pair keeps its own values.
        AppGlobals.WriteKeyValue(StringDecoder.GetString(-943422617) & _eventType & StringDecoder.GetString(-943716936) & _ownerId, CLng(GetButton03().Tag))
        AppGlobals.WriteKeyValue(StringDecoder.GetString(-943422588) & _eventType & StringDecoder.GetString(-943716936) & _ownerId, CLng(GetWarehouseButton().Tag))

        ' Line records are loaded for the same RecordId as the detail pass.
        lineTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943422917) & RecordId, StringDecoder.GetString(-943681577), True, True)

        Try


            ' Each capture line is matched by its ID. Product and unit columns are written only
            ' when the row is created, while the columns after the If are updated on every save.
            For Each captureLine In capPartidas.Lineas
                foundLines = lineTable.Select(StringDecoder.GetString(-943692633) & captureLine.ID)

                item = CType(captureLine.Objeto, celPartida)

                If foundLines.Length = 0 Then
                    lineRow = lineTable.NewRow
                    lineTable.Rows.Add(lineRow)
                    tempTable = lineTable
                    AppGlobals.Connection.ValoresPredeterminados(tempTable, lineRow)
                    lineRow(StringDecoder.GetString(-943717296)) = RecordId
                    lineRow(StringDecoder.GetString(-943716875)) = item.IndiceProducto
                    lineRow(StringDecoder.GetString(-943700982)) = item.IndiceProducto_FactorUnidad
                    lineRow(StringDecoder.GetString(-943662848)) = item.IndiceTipoUnidad
                    lineRow(StringDecoder.GetString(-943717558)) = item.IndiceFactorUnidad
                    lineRow(StringDecoder.GetString(-943718184)) = item.TipoProducto
                Else
                    lineRow = foundLines(0)
                End If


                lineRow(StringDecoder.GetString(-943714849)) = captureLine.Valor(StringDecoder.GetString(-943707827))
                lineRow(StringDecoder.GetString(-943634451)) = item.IndiceAlmacen
                lineRow(StringDecoder.GetString(-943703060)) = _parentId
                lineRow(StringDecoder.GetString(-943715327)) = captureLine.Valor(StringDecoder.GetString(-943520216))
                ' An Adicional value of 0 means the series id is looked up in
                ' _parentDashboard.capSeries by comparing the Valor texts, and the first match
                ' wins. When nothing matches, the column keeps its default or earlier value. Any
                ' other value is used as the id directly.
                If captureLine.Adicional(StringDecoder.GetString(-943692287)) = 0 Then
                    For Each seriesLine In _parentDashboard.capSeries.Lineas
                        If CStr(seriesLine.Valor(StringDecoder.GetString(-943692287))) = CStr(captureLine.Valor(StringDecoder.GetString(-943692287))) Then
                            lineRow(StringDecoder.GetString(-943656604)) = seriesLine.ID
                            Exit For
                        End If
                    Next
                Else
                    lineRow(StringDecoder.GetString(-943656604)) = captureLine.Adicional(StringDecoder.GetString(-943692287))
                End If

                lineRow(StringDecoder.GetString(-943698694)) = captureLine.Adicional(StringDecoder.GetString(-943640565))
                lineRow(StringDecoder.GetString(-943714825)) = captureLine.Valor(StringDecoder.GetString(-943524481))

                AppGlobals.Connection.Guardar(StringDecoder.GetString(-943681577), False)

                ' The saved id is copied back to the capture line, so the next save updates this
                ' row. ProcesarEliminados below also sees the ids as they are after this save.
                captureLine.ID = CLng(lineRow(StringDecoder.GetString(-943717056)))

                lineRow = Nothing
            Next

            AppGlobals.Connection.Guardar(StringDecoder.GetString(-943681577), True)

            tempTable = lineTable
            ' ProcesarEliminados runs only after the final save and gets both capPartidas and the
            ' table together with the id column name.
            AppGlobals.Connection.ProcesarEliminados(capPartidas, tempTable, StringDecoder.GetString(-943415926), StringDecoder.GetString(-943717056))

        Finally

            If lineTable Is Nothing = False Then
                lineTable.Dispose()
            End If

        End Try


    End Sub

    ''' <summary>
    ''' sender is converted to Button implicitly, so a sender of any other type throws
    ''' InvalidCastException. The button's Tag is passed to ExecuteAction unchanged.
    ''' </summary>
    Private Sub HandleActionClick(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim actionButton As Button

        actionButton = sender
        Me.ExecuteAction(actionButton.Tag)

    End Sub

End Class
