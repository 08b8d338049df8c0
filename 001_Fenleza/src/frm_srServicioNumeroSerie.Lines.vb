' Fills and refreshes the grids, status labels and line capture of a service serial-number form
' from queries on the shared AppGlobals connection, keyed by the form's Indice and by
' ContractConditionIndex. RefreshStateView chooses between a printed-state layout and a status
' layout depending on whether ContractConditionIndex is zero. LoadGridRows and CargarPartidas
' rebuild their controls from scratch on each call. SelectGeneralRecords builds a collection of
' celValores items, hands it to the general selection dialog and disposes every item on each
' normal exit once the collection has been filled. OpenEventRecord inserts an event record and
' opens its document, and OnEventRecordClosed reapplies the child form's filter when that document
' closes.
Imports DrataLor
Imports DrataLor.Estructuras
Imports objCaptura
Partial Public Class frm_srServicioNumeroSerie
    Inherits frmDatos

    ''' <summary>
    ''' Rows whose flag cell converts to True are always shown, and every other row is shown only
    ''' while GuardarVisible is set. CBool throws if a flag cell holds DBNull or a value it cannot
    ''' convert.
    ''' </summary>
    Private Sub ApplyRowVisibility()
        Dim row As DataGridViewRow
        For Each row In GetItemsGrid().Rows
            If CBool(row.Cells(StringDecoder.GetString(-943521367)).Value) Then
                row.Visible = True
            Else
                row.Visible = Me.GuardarVisible
            End If
        Next
        ' The ColumnCount check skips a grid whose columns are not built yet. Once any column
        ' exists, the named column must be present or the lookup fails.
        If GetItemsGrid().ColumnCount > 0 Then GetItemsGrid().Columns(StringDecoder.GetString(-943520245)).Visible = Me.GuardarVisible
    End Sub
    Private Sub RefreshStateView()

        GetButtonPanel().Show()

        ' When ContractConditionIndex is zero, the label is tagged as printed, the toolbar is
        ' hidden, the cancel button is shown and no query runs.
        If ContractConditionIndex = 0 Then
            GetQuantityLabel().Tag = dcEstadoDocumento.ecImpreso
            GetToolbarPanel().Hide()
            GetCancelButton().Show()
        Else
            GetToolbarPanel().Show()

            GetCancelButton().Hide()

            Dim estado As String = String.Empty
            Dim colorFondo As System.Drawing.Color = New Drawing.Color
            Dim colorTexto As System.Drawing.Color = New Drawing.Color
            ' DocumentStatus is reset to ecControlInterno before each lookup. The label then shows
            ' estado and the colours as they stand after EstadoDocumento returns, and its Tag
            ' keeps DocumentStatus.
            DocumentStatus = dcEstadoDocumento.ecControlInterno
            AppGlobals.Variables.EstadoDocumento(AppGlobals.Connection, DocumentStatus, estado, colorFondo, colorTexto, ContractConditionDate, ContractConditionIndex)

            GetQuantityLabel().Text = estado
            GetQuantityLabel().BackColor = colorFondo
            GetQuantityLabel().ForeColor = colorTexto
            GetCustomerLabel2().Text = AppGlobals.Functions.Formato(ContractConditionDate, tvTipoCampo.Fecha, 0, True, False)
            GetQuantityLabel().Tag = DocumentStatus

            'para saber si ya esta reportado:
            Using t As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943641347) & ContractConditionIndex, True)
                ' Only the first row is read. The label is cleared both when the query returns no
                ' rows and when that row's column is null.
                If t.Rows.Count > 0 AndAlso Not t.Rows(0).IsNull(StringDecoder.GetString(-943689727)) Then
                    GetDateLabel().Text = t.Rows(0).Item(StringDecoder.GetString(-943689727))
                Else
                    GetDateLabel().Text = String.Empty
                End If
            End Using
        End If
    End Sub

    Private Sub SetGeneralEnabled2(ByVal valor As Boolean)
        GeneralHabilitado(valor)
    End Sub
    ''' <summary>
    ''' Flags the form as being modified. For either of two named senders, it sends a key sequence
    ''' through SendKeys and stops when the matching personal control already holds a positive
    ''' IndicePersonal.
    ''' </summary>
    Private Sub HandleKeyDown(ByVal sender As Object, ByVal valor As Boolean)
        ObtenerFichas().BotonModificando(1) = True

        Select Case CType(sender, Control).Name
            Case StringDecoder.GetString(-943520364)
                If GetSupervisorControl().IndicePersonal > 0 Then
                    SendKeys.Send(StringDecoder.GetString(-943681823))
                    Exit Sub
                End If
            Case StringDecoder.GetString(-943650076)
                If GetPersonalControl().IndicePersonal > 0 Then
                    SendKeys.Send(StringDecoder.GetString(-943681823))
                    Exit Sub
                End If
        End Select

    End Sub
    ''' <summary>
    ''' Sets the same modification flag as HandleKeyDown and does nothing else.
    ''' </summary>
    Private Sub MarkModified(ByVal sender As Object, ByVal e As EventArgs)
        ObtenerFichas().BotonModificando(1) = True

    End Sub
    ''' <summary>
    ''' Sets the detail grid's RowCount to the query's row count first, so that every index renglon
    ''' reaches already exists. Rows are then filled in query order. For example, with 3 rows
    ''' returned, RowCount becomes 3 and renglon runs 0, 1, 2. Two columns pass through
    ''' LicenseManager.DecodeCipherText, and each row's Tag keeps a Long key taken from the data
    ''' row.
    ''' </summary>
    Private Sub LoadGridRows()

        Dim renglon As Integer

        Using tabla As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943521196) & Indice & StringDecoder.GetString(-943518413), True)

            GetDetailGrid().RowCount = tabla.Rows.Count

            renglon = 0
            For Each r As DataRow In tabla.Rows
                With GetDetailGrid().Rows(renglon).Cells
                    .Item(StringDecoder.GetString(-943673070)).Value = LicenseManager.DecodeCipherText(r.Item(StringDecoder.GetString(-943717029)))
                    .Item(StringDecoder.GetString(-943518372)).Value = LicenseManager.DecodeCipherText(r.Item(StringDecoder.GetString(-943631203)))
                    .Item(StringDecoder.GetString(-943705962)).Value = r.Item(StringDecoder.GetString(-943717850))
                End With
                GetDetailGrid().Rows(renglon).Tag = CType(r.Item(StringDecoder.GetString(-943717056)), Long)
                renglon += 1
            Next
        End Using

        ' The first row is selected only when at least one row was loaded.
        If GetDetailGrid().Rows.Count > 0 Then GetDetailGrid().Rows(0).Selected = True
    End Sub
    Private Sub SelectGeneralRecords()
        ' Without the permission for this company, nothing is queried or shown.
        If Not LicenseManager.HasPermission(StringDecoder.GetString(-943519982), Me.Empresa) Then Exit Sub
        Dim seleccion As New Collection
        Using tabla As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943518356) & ContractConditionIndex & StringDecoder.GetString(-943669785) & tcAgente.Almacen & StringDecoder.GetString(-943520064), True)

            For Each r As DataRow In tabla.Rows
                ' Each candidate gets its key, a caption made of one column, a separator and a
                ' system display value, and one further column. The remaining fields are empty
                ' strings.
                seleccion.Add(New celValores(r.Item(StringDecoder.GetString(-943717056)), CStr(r.Item(StringDecoder.GetString(-943714825))) & StringDecoder.GetString(-943711179) & AppGlobals.Variables.MostrarSistema(StringDecoder.GetString(-943679852), r.Item(StringDecoder.GetString(-943716409))), String.Empty, r.Item(StringDecoder.GetString(-943703114)), String.Empty, String.Empty, String.Empty, String.Empty))
            Next
        End Using

        ' An empty result exits before the user is asked anything, so there is nothing to dispose.
        If seleccion.Count = 0 Then Exit Sub

        ' The answer is kept in AppGlobals.LastMsgBoxResult. Answering No disposes the items built
        ' so far.
        AppGlobals.LastMsgBoxResult = MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, StringDecoder.GetString(-943717423), 1, String.Empty), vbYesNo Or vbQuestion, StringDecoder.GetString(-943712925))
        If AppGlobals.LastMsgBoxResult = vbNo Then
            DisposeSelection(seleccion)
            Exit Sub
        End If

        Dim cancelado As Boolean = False
        ' OnItemsSelected is handed to the dialog as its callback. cancelado is read afterwards to
        ' tell a cancelled dialog apart from a finished one.
        AppGlobals.General.SeleccionGeneral(AddressOf Me.GeneralHabilitado, 0, Me.Empresa, 0, 0, AddressOf OnItemsSelected, True, 5, String.Empty, seleccion, 0, cancelado, String.Empty, StringDecoder.GetString(-943518318), Me.FindForm, Nothing, False)

        If cancelado Then
            DisposeSelection(seleccion)
            Exit Sub
        End If

        ' Items are removed from the end because Collection indices are one-based. Removing the
        ' last item leaves the indices of the remaining items unchanged.
        Do While seleccion.Count > 0
            With CType(seleccion.Item(seleccion.Count), celValores)
                .Dispose()
            End With
            seleccion.Remove(seleccion.Count)
        Loop

    End Sub

    ''' <summary>
    ''' Disposes and removes every item, last first, and leaves the collection empty. Each item must
    ''' be a celValores, or the cast throws.
    ''' </summary>
    Private Sub DisposeSelection(ByVal seleccion As Collection)
        Do While seleccion.Count > 0
            CType(seleccion.Item(seleccion.Count), celValores).Dispose()
            seleccion.Remove(seleccion.Count)
        Loop
    End Sub

    ''' <summary>
    ''' Inserts a serial-type event for the given record and ContractConditionIndex using the
    ''' supplied connection. It then opens the new event's document with OnEventRecordClosed as its
    ''' save callback, and that document uses AppGlobals.Connection.
    ''' </summary>
    Private Sub OpenEventRecord(ByVal indiceRegistro As Long, ByVal tipo As Integer, ByVal conexion As clsConexion)

        Dim indiceEvento As Long = ServiceEventProcessor.InsertEventRecord(Me.Empresa, indiceRegistro, ContractConditionIndex, srTipoEvento.Serie, tipo, conexion)
        ServiceEventProcessor.ProcessEventDocument(Empresa, indiceEvento, New GuardadoHandler(AddressOf OnEventRecordClosed), False, Nothing, True, Nothing, Indice, Me, AppGlobals.Connection, String.Empty, String.Empty, 0, 0, String.Empty)

    End Sub

    ''' <summary>
    ''' Reapplies the child form's filter whether or not the event was saved.
    ''' </summary>
    Private Sub OnEventRecordClosed(ByVal indiceEvento As Long, ByVal guardado As Boolean)

        GetChildForm().ApplyFilter(True)
    End Sub
    ''' <summary>
    ''' Writes the reference box text and the input box text, joined by a separator, into a named
    ''' control of the header panel.
    ''' </summary>
    Private Sub ShowSummaryMessage()
        AppGlobals.SetPanelValue(ObtenerPanelCabecera().Controls(StringDecoder.GetString(-943674371)), StringDecoder.GetString(-943518280), GetReferenceBox().Text & StringDecoder.GetString(-943712876) & GetInputBox().Text, 0)

    End Sub
    Private Sub ReloadSection()

        LoadSerialRows()

    End Sub
    ''' <summary>
    ''' Rebuilds the line capture. Drawing is suspended and existing lines are cleared first, so
    ''' every line from the query is added without repainting, and drawing resumes only at the end.
    ''' </summary>
    Public Sub CargarPartidas()


        capPartidas.Dibujar = False
        capPartidas.BorrarLineas(False)

        ' The server time is read once, so every line's average analysis uses the same server
        ' date.
        Dim horaServidor As DateTime = AppGlobals.Connection.HoraServidor()
        Using tabla As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943518281) & tpMovimientoP.ecConsignacionEntrada & StringDecoder.GetString(-943517759) & ContractConditionIndex & StringDecoder.GetString(-943517724) & Indice, True)
            For Each r As DataRow In tabla.Rows
                Dim linea As Captura.capLinea = capPartidas.AgregarLinea(r.Item(StringDecoder.GetString(-943717056)), False, Nothing, False, 0)
                linea.Objeto = New celPartida
                With CType(linea.Objeto, celPartida)
                    .UnidadEntera = r.Item(StringDecoder.GetString(-943660562))
                    .IndiceProducto_FactorUnidad = r.Item(StringDecoder.GetString(-943700982))
                    .IndiceTipoUnidad = r.Item(StringDecoder.GetString(-943662848))
                    .TipoProducto = CType(r.Item(StringDecoder.GetString(-943718184)), dcTipoObjeto)
                    ' When the compatible-group column is null, the value falls back to another
                    ' column.
                    If r.IsNull(StringDecoder.GetString(-943660715)) Then
                        .IndiceGrupoCompatible = r.Item(StringDecoder.GetString(-943667967))
                    Else
                        .IndiceGrupoCompatible = r.Item(StringDecoder.GetString(-943660715))
                    End If
                    .IndiceProducto = r.Item(StringDecoder.GetString(-943716875))
                    .IndiceFactorUnidad = r.Item(StringDecoder.GetString(-943717558))
                    .IndiceAlmacen = r.Item(StringDecoder.GetString(-943634451))
                    ' An empty string in the first column falls back to a second column. A null in
                    ' the first column would make the string cast throw.
                    If CType(r.Item(StringDecoder.GetString(-943697091)), String).Length = 0 Then
                        linea.Valor(StringDecoder.GetString(-943692747)) = r.Item(StringDecoder.GetString(-943662822))
                    Else
                        linea.Valor(StringDecoder.GetString(-943692747)) = r.Item(StringDecoder.GetString(-943697091))
                    End If
                    linea.Valor(StringDecoder.GetString(-943661157)) = r.Item(StringDecoder.GetString(-943705571))
                    linea.Valor(StringDecoder.GetString(-943661138)) = r.Item(StringDecoder.GetString(-943662815))
                    linea.Valor(StringDecoder.GetString(-943707827)) = r.Item(StringDecoder.GetString(-943714849))
                    linea.Valor(StringDecoder.GetString(-943669230)) = r.Item(StringDecoder.GetString(-943668478))
                    linea.Valor(StringDecoder.GetString(-943640565)) = r.Item(StringDecoder.GetString(-943691464))
                    linea.Valor(StringDecoder.GetString(-943524481)) = r.Item(StringDecoder.GetString(-943714825))
                    linea.Valor(StringDecoder.GetString(-943520216)) = r.Item(StringDecoder.GetString(-943715327))
                    ' Computes the average from two row values, the server date,
                    ' ContractConditionIndex, and the product and group already set on this line.
                    linea.Valor(StringDecoder.GetString(-943524758)) = AppGlobals.Connection.AnalizarPromedio(r.Item(StringDecoder.GetString(-943698694)), CLng(r.Item(StringDecoder.GetString(-943656604))), horaServidor.Date, ContractConditionIndex, .IndiceProducto, .IndiceGrupoCompatible)

                    Dim t As DataTable
                    Dim fila As DataRow
                    ' Runs one extra query per line to read a value for document events of the
                    ' ingreso operation, filtered by this group and key.
                    t = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943518200) & dtTipoEvento.Documento & StringDecoder.GetString(-943548245) & CByte(tcOperacion.Ingreso) & StringDecoder.GetString(-943518063) & ContractConditionIndex & StringDecoder.GetString(-943518042) & .IndiceGrupoCompatible & StringDecoder.GetString(-943518006) & CLng(r.Item(StringDecoder.GetString(-943656604))) & StringDecoder.GetString(-943517986), True)
                    Try
                        ' t.Rows(0) throws when the query returns no rows, but the Finally block
                        ' still disposes the table.
                        fila = t.Rows(0)
                        ' When the checked column is null, the value is set to zero. Otherwise
                        ' another column is converted with CDec.
                        If Not fila.IsNull(StringDecoder.GetString(-943517978)) Then
                            linea.Valor(StringDecoder.GetString(-943520232)) = CDec(fila.Item(StringDecoder.GetString(-943519477)))
                        Else
                            linea.Valor(StringDecoder.GetString(-943520232)) = Decimal.Zero
                        End If
                        fila = Nothing
                    Finally
                        t.Dispose()
                    End Try
                End With
            Next
        End Using
        capPartidas.Dibujar = True
    End Sub

    ''' <summary>
    ''' When this form closes, disposes the monitor form if one was created and clears the
    ''' reference.
    ''' </summary>
    Private Sub OnFormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing
        If _monitorForm IsNot Nothing Then
            _monitorForm.Dispose()
            _monitorForm = Nothing
        End If
    End Sub
End Class
