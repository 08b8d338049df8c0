' Runs grid and report tasks for a shipments report form: it enables or disables secondary command
' buttons when a radio option is chosen, toggles a column on every filter tab, and merges all
' filter tabs into one summary tab with sum lines. It fills serial data into grid rows whose type
' tag is 5. It also refreshes consumable levels: RefreshConsumables turns qualifying grid rows
' into ShipmentFilter entries, groups query rows into monitoreo.Equipo objects, and starts
' ProcessEquipmentBatches on a worker thread. The two methods share _isInitialized as a running
' flag and _displayMode as a progress position, and the UI thread polls both until the worker
' clears the flag.
Imports System.Threading
Imports DrataLor

Partial Public Class frm_rEmbarques
    Inherits frmDatos

    ''' <summary>
    ''' The sender must be a RadioButton whose Tag converts to an integer. Tags 210 and 219 enable
    ''' the same three named buttons, tag 214 disables them, and any other tag leaves them as they
    ''' are. The form caption always takes the sender's text.
    ''' </summary>
    Private Sub UpdateButtonStates(ByVal sender As Object, ByVal e As System.EventArgs)
        Select Case CInt(CType(sender, RadioButton).Tag)
            Case 210, 219
                Me.GetSecondCommandsControl().BotonHabilitado(StringTable.GetString(-943622084), True)
                Me.GetSecondCommandsControl().BotonHabilitado(StringTable.GetString(-943667858), True)
                Me.GetSecondCommandsControl().BotonHabilitado(StringTable.GetString(-943578991), True)
            Case 214
                Me.GetSecondCommandsControl().BotonHabilitado(StringTable.GetString(-943622084), False)
                Me.GetSecondCommandsControl().BotonHabilitado(StringTable.GetString(-943667858), False)
                Me.GetSecondCommandsControl().BotonHabilitado(StringTable.GetString(-943578991), False)
            ' Unlisted tags change no button state, but the caption below is still updated.
            Case Else
        End Select
        Me.Text = CType(sender, Control).Text
    End Sub

    ''' <summary>
    ''' Acts only when the command list's control name matches one particular string; other lists
    ''' are ignored. columnIndex is narrowed with CInt, so a value outside the Integer range raises
    ''' an OverflowException.
    ''' </summary>
    Private Sub SetColumnVisibility(ByVal commandList As ocxListaComando, ByVal columnIndex As Long, ByVal isVisible As Boolean, ByVal commandName As String)
        Dim filterTab As DrataLor.Estructuras.celTotalFiltro
        Select Case CType(commandList, Control).Name
            Case StringTable.GetString(-943586388)
                For Each filterTab In _filterTabs
                    With filterTab.Filtro.Columns(CInt(columnIndex))
                        ' Writes Visible only when it differs, so columns already in the requested
                        ' state are left untouched on every tab.
                        If .Visible <> isVisible Then
                            .Visible = isVisible
                        End If
                    End With
                Next
            Case Else
        End Select
    End Sub

    ''' <summary>
    ''' Copies each non-summary filter tab into the summary tab as a block: a header row holding the
    ''' tab's text, then all of its rows, then a blank separator row. For tabs of 3 and 5 rows the
    ''' header rows are 0 and 5, the data sits in rows 1-3 and 6-10, the separators are 4 and 11,
    ''' and the grid holds 12 rows before the sum line is added.
    ''' </summary>
    Private Sub FillSummaryGrid(ByVal objectType As DrataLor.Estructuras.dcTipoObjeto)
        Dim noPhotoImage As Image
        Dim filterTab As DrataLor.Estructuras.celTotalFiltro
        Dim totalRows As Integer
        Dim rowIndex As Integer
        Dim cellIndex As Integer
        Dim styleIndex As Integer
        Dim columnIndex As Integer
        Dim boldStyle As DataGridViewCellStyle
        Dim headerStyle As DataGridViewCellStyle
        Dim styleRef As DataGridViewCellStyle
        Dim summaryTab As DrataLor.Estructuras.celTotalFiltro
        Dim headerCells As DataGridViewCellCollection
        Dim sourceRow As DataGridViewRow
        Dim targetRow As DataGridViewRow
        Dim sumColumns() As String

        ' Counts RowCount - 1 for each tab, skipping the summary tab by name. Tabs of 3 and 5 rows
        ' give 6. This value sets the progress maximum and is passed to ProcesarColumnaSuma.
        totalRows = 0
        For Each filterTab In _filterTabs
            If filterTab.NombreFiltro <> StringTable.GetString(-943586312) Then
                totalRows = totalRows + (filterTab.Filtro.RowCount - 1)
            End If
        Next
        noPhotoImage = AppGlobals.Functions.IconosEstado.Images(StringTable.GetString(-943584922))
        headerStyle = New DataGridViewCellStyle
        With headerStyle
            .Font = New System.Drawing.Font(Me.GetShipmentsGrid().ColumnHeadersDefaultCellStyle.Font, FontStyle.Bold)
            .BackColor = AppGlobals.ColorPalette.FondoPrincipal
            .ForeColor = AppGlobals.ColorPalette.TextoPrincipal
            .SelectionBackColor = AppGlobals.ColorPalette.FondoPrincipal
            .SelectionForeColor = AppGlobals.ColorPalette.TextoPrincipal
        End With
        boldStyle = New DataGridViewCellStyle
        ' styleRef is a second reference to the same boldStyle object, so the font set through it
        ' changes boldStyle itself.
        styleRef = boldStyle
        styleRef.Font = New System.Drawing.Font(Me.GetShipmentsGrid().ColumnHeadersDefaultCellStyle.Font, FontStyle.Bold)
        styleRef = Nothing
        AppGlobals.Functions.IniciarProgreso(1, True, totalRows, Me.FindForm)
        ' The summary tab is fetched under the same name that both loops skip, so it is never
        ' copied into itself.
        summaryTab = Me.EnsureFilterTab(StringTable.GetString(-943586312), AppGlobals.Variables.MostrarSistema(StringTable.GetString(-943710376), 54), objectType)

        rowIndex = -1
        For Each filterTab In _filterTabs
            If filterTab.NombreFiltro <> StringTable.GetString(-943586312) Then
                rowIndex = rowIndex + 1
                ' The row count grows before Rows(rowIndex) is read, so the header row exists
                ' before its style and cells are set.
                summaryTab.Filtro.RowCount = rowIndex + 1
                summaryTab.Filtro.Rows(rowIndex).DefaultCellStyle = headerStyle

                headerCells = summaryTab.Filtro.Rows(rowIndex).Cells
                headerCells.Item(StringTable.GetString(-943673070)).Value = filterTab.Tab.Text
                For columnIndex = 0 To filterTab.Filtro.ColumnCount - 1
                    headerCells.Item(columnIndex).Style = headerStyle
                Next
                headerCells = Nothing

                With summaryTab.Filtro
                    ' Room for all source rows is added at once, so every Rows(rowIndex) lookup in
                    ' the copy loop lands on an existing row.
                    .RowCount = .RowCount + filterTab.Filtro.RowCount
                End With

                For Each sourceRow In filterTab.Filtro.Rows
                    AppGlobals.Functions.Avanzar()
                    rowIndex = rowIndex + 1
                    targetRow = summaryTab.Filtro.Rows(rowIndex)
                    ' Row and cell Tags are copied with the values, so code that reads tags works
                    ' the same on summary rows as on source rows.
                    targetRow.Tag = sourceRow.Tag
                    For cellIndex = 0 To sourceRow.Cells.Count - 1
                        targetRow.Cells(cellIndex).Value = sourceRow.Cells(cellIndex).Value
                        targetRow.Cells(cellIndex).Tag = sourceRow.Cells(cellIndex).Tag
                    Next
                    ' Only the last row of each source tab brings its cell styles across; the
                    ' other copied rows keep the summary grid's styles.
                    If sourceRow.Index = filterTab.Filtro.RowCount - 1 Then
                        For styleIndex = 0 To sourceRow.Cells.Count - 1
                            targetRow.Cells(styleIndex).Style = sourceRow.Cells(styleIndex).Style
                        Next
                    End If
                    targetRow = Nothing
                Next

                ' Adds the blank separator row that closes the block; the next tab's header starts
                ' after it.
                rowIndex = rowIndex + 1
                summaryTab.Filtro.RowCount = rowIndex + 1
                headerCells = summaryTab.Filtro.Rows(rowIndex).Cells
                headerCells = Nothing
            End If
        Next
        ' The sum line is appended first, so the RowCount - 1 passed to ProcesarColumnaSuma below
        ' is the last row after this call.
        AppGlobals.Functions.AgregarLineaSuma(summaryTab.Filtro, StringTable.GetString(-943686942), _datosEmpresa.DecimalImportesVenta, headerStyle)
        ' The summed columns depend on the object type. Embarque sums four columns, Pedido two and
        ' SinDocumento three; ReDim takes the upper bound, so ReDim sumColumns(3) makes four
        ' slots. Any other type gets no column sums.
        Select Case objectType
            Case DrataLor.Estructuras.dcTipoObjeto.Embarque
                ReDim sumColumns(3)
                sumColumns(0) = StringTable.GetString(-943706520)
                sumColumns(1) = StringTable.GetString(-943702302)
                sumColumns(2) = StringTable.GetString(-943681066)
                sumColumns(3) = StringTable.GetString(-943558058)
                AppGlobals.Functions.ProcesarColumnaSuma(summaryTab.Filtro, sumColumns, summaryTab.Filtro.RowCount - 1, StringTable.GetString(-943706135), totalRows, Nothing)
            Case DrataLor.Estructuras.dcTipoObjeto.Pedido
                ReDim sumColumns(1)
                sumColumns(0) = StringTable.GetString(-943706520)
                sumColumns(1) = StringTable.GetString(-943558058)
                AppGlobals.Functions.ProcesarColumnaSuma(summaryTab.Filtro, sumColumns, summaryTab.Filtro.RowCount - 1, StringTable.GetString(-943706135), totalRows, Nothing)
            Case DrataLor.Estructuras.dcTipoObjeto.SinDocumento
                ReDim sumColumns(2)
                sumColumns(0) = StringTable.GetString(-943706520)
                sumColumns(1) = StringTable.GetString(-943681066)
                sumColumns(2) = StringTable.GetString(-943558058)
                AppGlobals.Functions.ProcesarColumnaSuma(summaryTab.Filtro, sumColumns, summaryTab.Filtro.RowCount - 1, StringTable.GetString(-943706135), totalRows, Nothing)
            Case Else
        End Select
        ' Progress is closed on every path through the Select, including types that add no sums.
        AppGlobals.Functions.TerminarProgreso()
    End Sub

    ''' <summary>
    ''' Stores the customer index in the report profile each time the customer control raises
    ''' Modificado; the keyboard flag is not used.
    ''' </summary>
    Private Sub SaveClientIndex(ByVal sender As Object, ByVal accionTeclado As Boolean) Handles scodClientes.Modificado
        Me._reportProfile.GuardarValor(StringTable.GetString(-943586348), Me.GetCustomerCodeControl().IndiceCliente)
    End Sub

    ''' <summary>
    ''' When ConfirmarReporte returns False, the close is cancelled and the base handler is skipped.
    ''' Otherwise the report is saved only when its name is empty, and the base handler runs last.
    ''' </summary>
    Protected Overrides Sub frmDatos_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs)
        If Not Me._reportProfile.ConfirmarReporte Then
            e.Cancel = True
            Exit Sub
        End If
        If _reportProfile.NombreReporte.Length = 0 Then
            Me._reportProfile.GuardarReporte()
        End If
        MyBase.frmDatos_FormClosing(sender, e)
    End Sub

    ''' <summary>
    ''' Runs only when SerieEspecial is on and the type is not SinDocumento. The first pass collects
    ''' the ids of rows tagged 5. One query covers all of them, and a second pass filters the result
    ''' per row and writes two joined lists into two cells.
    ''' </summary>
    Private Sub FillSerialInfo(ByVal grid As DataGridView, ByVal objectType As DrataLor.Estructuras.dcTipoObjeto)
        Dim Fila As DataGridViewRow
        Dim Fila1 As DataGridViewRow
        Dim serialRow As DataRow
        Dim orderIds As List(Of String)

        If Not AppGlobals.Connection.SerieEspecial Then Exit Sub
        If objectType = DrataLor.Estructuras.dcTipoObjeto.SinDocumento Then Exit Sub

        orderIds = New List(Of String)
        For Each Fila In grid.Rows
            If CLng(Fila.Cells(StringTable.GetString(-943577021)).Tag) = 5 Then
                orderIds.Add(CStr(Fila.Cells(StringTable.GetString(-943561620)).Tag))
            End If
        Next

        If orderIds.Count > 0 Then
            ' The ids are joined into a single query, so the database is read once for all rows,
            ' and Using disposes the DataTable afterwards.
            Using RowsPed As DataTable = AppGlobals.Connection.Consultar(StringTable.GetString(-943560802) & Join(orderIds.ToArray, StringTable.GetString(-943717017)) & StringTable.GetString(-943561144), True)
                For Each Fila1 In grid.Rows
                    If CLng(Fila1.Cells(StringTable.GetString(-943577021)).Tag) = 5 Then
                        Dim RowsFil() As DataRow = RowsPed.Select(StringTable.GetString(-943645482) & CStr(Fila1.Cells(StringTable.GetString(-943561620)).Tag))
                        Dim NumAlmacen As List(Of String) = New List(Of String)
                        Dim ID As List(Of String) = New List(Of String)
                        For Each serialRow In RowsFil
                            ' Only positive values are kept. Query rows with 12, 0 and 7 in this
                            ' column give two entries, and the cell is then marked with Tag 1.
                            If CDbl(serialRow(StringTable.GetString(-943561078))) > 0 Then
                                NumAlmacen.Add(CStr(serialRow(StringTable.GetString(-943561078))) & StringTable.GetString(-943679823))
                            End If
                            If CDbl(serialRow(StringTable.GetString(-943676874))) > 0 Then
                                ID.Add(CStr(serialRow(StringTable.GetString(-943676874))) & StringTable.GetString(-943679823))
                            End If
                        Next
                        If NumAlmacen.Count > 0 Then
                            Fila1.Cells(StringTable.GetString(-943560837)).Value = Join(NumAlmacen.ToArray, StringTable.GetString(-943707007))
                            Fila1.Cells(StringTable.GetString(-943560837)).Tag = 1
                        Else
                            Fila1.Cells(StringTable.GetString(-943560837)).Tag = 0
                        End If
                        If ID.Count > 0 Then
                            Fila1.Cells(StringTable.GetString(-943560819)).Value = Join(ID.ToArray, StringTable.GetString(-943707007))
                            Fila1.Cells(StringTable.GetString(-943560819)).Tag = 1
                        Else
                            Fila1.Cells(StringTable.GetString(-943560819)).Tag = 0
                        End If
                    End If
                Next
            End Using
        End If
    End Sub

    ''' <summary>
    ''' Stops early when there is no active grid, when the stored type is SinDocumento, when the
    ''' user answers No, or when no row qualifies. Otherwise it builds the Equipo set, runs the
    ''' worker while polling, and refreshes the shipment grid.
    ''' </summary>
    Private Sub RefreshConsumables()
        Dim grid As DataGridView
        Dim Fila As DataGridViewRow
        Dim REEP As DataRow
        Dim orderDate As Date?
        Dim deliveryDate As Date?
        Dim filter As ShipmentFilter
        Dim item As ShipmentFilter
        Dim detailTable As DataTable
        Dim DrsREEP() As DataRow
        Dim outputType As DrataLor.Estructuras.dcTipoObjeto
        Dim ListaIndicePartidas As List(Of String)
        Dim MiEquipoDic As Dictionary(Of String, monitoreo.Equipo)
        Dim MiAcumulador As Boolean
        Dim Clave As String
        Dim IDEquipo As String
        Dim newEquipo As monitoreo.Equipo
        Dim MieEquipo As monitoreo.Equipo
        Dim worker As Thread

        If Me.GetActiveGrid(True) Is Nothing Then Exit Sub
        ' The output type comes from the report profile and defaults to Embarque when nothing is
        ' stored.
        outputType = CType(Me._reportProfile.LeerValor(StringTable.GetString(-943672299), DrataLor.Estructuras.dcTipoObjeto.Embarque), DrataLor.Estructuras.dcTipoObjeto)
        If outputType = DrataLor.Estructuras.dcTipoObjeto.SinDocumento Then Exit Sub
        If MsgBox(StringTable.GetString(-943561084), MsgBoxStyle.Question + MsgBoxStyle.YesNo, StringTable.GetString(-943712925)) = MsgBoxResult.No Then Exit Sub

        grid = Me.GetActiveGrid(True)
        Dim filters As List(Of ShipmentFilter)
        filters = New List(Of ShipmentFilter)
        For Each Fila In grid.Rows
            If CLng(Fila.Cells(StringTable.GetString(-943577021)).Tag) = 5 Then
                ' A row tagged 5 qualifies when either of two flag tags is 0. A filter is built
                ' only when the date tag is present and the first flag is 0.
                If CByte(Fila.Cells(StringTable.GetString(-943560993)).Tag) = 0 OrElse CByte(Fila.Cells(StringTable.GetString(-943560991)).Tag) = 0 Then
                    If Fila.Cells(StringTable.GetString(-943561602)).Tag IsNot Nothing AndAlso CByte(Fila.Cells(StringTable.GetString(-943560993)).Tag) = 0 Then
                        ' Dates are kept in cell tags as OLE Automation doubles and converted back
                        ' here.
                        orderDate = Date.FromOADate(CDbl(Fila.Cells(StringTable.GetString(-943561602)).Tag))
                        deliveryDate = Nothing
                        Select Case outputType
                            Case DrataLor.Estructuras.dcTipoObjeto.Embarque
                                ' Embarque takes its end date from one cell, under the same first
                                ' flag and a null check.
                                If Fila.Cells(StringTable.GetString(-943561544)).Tag IsNot Nothing AndAlso CByte(Fila.Cells(StringTable.GetString(-943560993)).Tag) = 0 Then
                                    deliveryDate = Date.FromOADate(CDbl(Fila.Cells(StringTable.GetString(-943561544)).Tag))
                                End If
                                filter = New ShipmentFilter
                                filter.SetId(CLng(Fila.Cells(StringTable.GetString(-943561620)).Tag))
                                filter.SetStartDate(orderDate)
                                filter.SetEndDate(deliveryDate)
                                filters.Add(filter)
                            Case DrataLor.Estructuras.dcTipoObjeto.Pedido
                                ' Pedido takes its end date from a different cell, under the
                                ' second flag, and does not check that tag for Nothing first.
                                If CByte(Fila.Cells(StringTable.GetString(-943560991)).Tag) = 0 Then
                                    deliveryDate = Date.FromOADate(CDbl(Fila.Cells(StringTable.GetString(-943705962)).Tag))
                                End If
                                filter = New ShipmentFilter
                                filter.SetId(CLng(Fila.Cells(StringTable.GetString(-943561620)).Tag))
                                filter.SetStartDate(orderDate)
                                filter.SetEndDate(deliveryDate)
                                filters.Add(filter)
                            Case Else
                        End Select
                    End If
                End If
            End If
        Next
        If filters.Count = 0 Then Exit Sub

        ListaIndicePartidas = New List(Of String)
        For Each item In filters
            ListaIndicePartidas.Add(CStr(item.GetId()))
        Next

        Dim Progreso As Integer
        Progreso = 0

        'Obtiene solo los REEP de las partidas pantalla
        MiEquipoDic = New Dictionary(Of String, monitoreo.Equipo)
        ' One query fetches the detail rows for every filter id; each filter then selects its own
        ' rows from the in-memory table.
        detailTable = AppGlobals.Connection.Consultar(StringTable.GetString(-943560974) & Join(ListaIndicePartidas.ToArray, StringTable.GetString(-943717017)) & StringTable.GetString(-943562705), True)
        Using detailTable
            ' Progress advances once per ten filters, so 25 filters give a maximum of 2, with
            ' steps at the 10th and 20th.
            AppGlobals.Functions.IniciarProgreso(1, True, Int(filters.Count / 10), Me.FindForm)
            AppGlobals.Functions.MostrarMensajeAvance(StringTable.GetString(-943583621))
            For Each item In filters
                Progreso = Progreso + 1
                If Progreso Mod 10 = 0 Then
                    AppGlobals.Functions.Avanzar()
                End If
                DrsREEP = detailTable.Select(StringTable.GetString(-943562644) & CStr(item.GetId()))
                For Each REEP In DrsREEP
                    Clave = CStr(REEP.Item(StringTable.GetString(-943704707))).ToUpper
                    ' The key is upper-cased first. A 10-character key that starts with the given
                    ' prefix loses its first character and becomes 9 characters long.
                    If Clave.Length = 10 Then
                        If Clave.StartsWith(StringTable.GetString(-943711661)) Then
                            Clave = Clave.Substring(1)
                        End If
                    End If
                    ' The dictionary key joins the serial and the filter id, so one serial under
                    ' two ids becomes two separate Equipo objects.
                    IDEquipo = Clave & StringTable.GetString(-943716936) & CStr(item.GetId())
                    MiAcumulador = False
                    MieEquipo = Nothing
                    If MiEquipoDic.ContainsKey(IDEquipo) Then
                        MieEquipo = MiEquipoDic(IDEquipo)
                    Else
                        newEquipo = New monitoreo.Equipo
                        newEquipo.NumeroSerie = Clave
                        ' ReDim to -1 leaves an empty array, so the Consumibles Length starts at 0
                        ' and the resize below works on the first pass.
                        ReDim newEquipo.Consumibles(-1)
                        MieEquipo = newEquipo
                    End If
                    If Not item.GetStartDate() Is Nothing Then
                        MieEquipo.FechaPedido = item.GetStartDate()
                        MiAcumulador = True
                    End If
                    If Not item.GetEndDate() Is Nothing Then
                        MieEquipo.FechaEntrega = item.GetEndDate()
                        MiAcumulador = True
                    End If

                    ' An Equipo is stored and gets a consumable only when at least one date was
                    ' set from the filter.
                    If MiAcumulador Then
                        If Not MiEquipoDic.ContainsKey(IDEquipo) Then
                            MiEquipoDic.Add(IDEquipo, MieEquipo)
                        End If
                        newEquipo = MieEquipo
                        ' newEquipo and MieEquipo refer to the same object here. The array grows
                        ' by one, and the new slot at Length - 1 receives this detail row's
                        ' consumable.
                        Array.Resize(newEquipo.Consumibles, MieEquipo.Consumibles.Length + 1)
                        MieEquipo.Consumibles(MieEquipo.Consumibles.Length - 1) = New monitoreo.Consumible With {
                            .IndicePartida = CLng(REEP(StringTable.GetString(-943717056))),
                            .NumeroParte = CStr(REEP(StringTable.GetString(-943706937)))
                        }
                    End If
                Next
            Next
            AppGlobals.Functions.TerminarProgreso()
        End Using

        ' The progress maximum is the Equipo count, and the worker reports the start index of its
        ' current batch through _displayMode.
        AppGlobals.Functions.IniciarProgreso(1, True, MiEquipoDic.Values.Count, Me.FindForm)
        AppGlobals.Functions.MostrarMensajeAvance(StringTable.GetString(-943562638))
        ' The results panel is disabled while the worker runs and re-enabled afterwards, even when
        ' no Equipo was built.
        Me.GetResultsPanel().Enabled = False
        If MiEquipoDic.Count > 0 Then
            _isInitialized = True
            _displayMode = 0
            ' The worker receives a new list built from the dictionary values, not the dictionary
            ' itself.
            worker = New Thread(AddressOf ProcessEquipmentBatches)
            worker.Start(New List(Of monitoreo.Equipo)(MiEquipoDic.Values))
            ' Polls every 100 ms until the worker clears _isInitialized. DoEvents keeps the form
            ' responsive, and any exception from AvanceActual is swallowed so polling goes on.
            While _isInitialized
                Thread.Sleep(100)
                Try
                    AppGlobals.Functions.AvanceActual(_displayMode)
                Catch
                End Try
                Application.DoEvents()
            End While
        End If
        Me.GetResultsPanel().Enabled = True
        AppGlobals.Functions.TerminarProgreso()
        ' The shipment grid is reloaded after the run so it shows the levels the worker wrote.
        Me.RefreshShipmentGrid()
    End Sub

    ''' <summary>
    ''' Sends Equipo objects to the service in batches of ten. With 23 items, n takes 0, 10 and 20;
    ''' k is clamped from 29 to 22, so the batches hold 10, 10 and 3.
    ''' </summary>
    Private Sub ProcessEquipmentBatches(ByVal state As Object)
        Dim Equipos As List(Of monitoreo.Equipo)
        Dim service As monitoreo.Operaciones
        Dim sql As String
        Dim DosParametros As Boolean
        Dim Resultados As monitoreo.Nivel()
        Dim level As monitoreo.Nivel
        Dim k As Integer
        Dim n As Integer
        Dim batch As List(Of monitoreo.Equipo)

        Equipos = CType(state, List(Of monitoreo.Equipo))
        service = New monitoreo.Operaciones
        service.Timeout = 120000
        service.Url = StringTable.GetString(-943562603)

        For n = 0 To Equipos.Count - 1 Step 10
            ' The batch start is published for the UI loop, which passes it to AvanceActual.
            _displayMode = n
            k = n + 9
            batch = New List(Of monitoreo.Equipo)
            If k > Equipos.Count - 1 Then
                k = Equipos.Count - 1
            End If
            For i As Integer = n To k
                batch.Add(Equipos(i))
            Next
            Try
                ' A service failure shows the message, clears the running flag so the UI loop
                ' ends, and skips all later batches.
                Resultados = service.ObtenerConsumible(batch.ToArray, 1)
            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Information, StringTable.GetString(-943712925))
                _isInitialized = False
                Exit Sub
            End Try

            For Each level In Resultados
                ' Builds one update per returned level. A part is added only for a level with a
                ' value above -1, a separator goes between two parts, and the statement runs only
                ' when at least one part was added, keyed by IndicePartida. With NivelPedido 40
                ' and NivelEntrega empty, only the first part is written.
                sql = StringTable.GetString(-943562530)
                DosParametros = False
                If level.NivelPedido.HasValue Then
                    If level.NivelPedido.Value > -1 Then
                        sql = sql & StringTable.GetString(-943562521) & level.NivelPedido.Value & StringTable.GetString(-943562510)
                        DosParametros = True
                    End If
                End If

                If level.NivelEntrega.HasValue Then
                    If level.NivelEntrega.Value > -1 Then
                        If DosParametros Then
                            sql = sql & StringTable.GetString(-943707007)
                        End If
                        DosParametros = True
                        sql = sql & StringTable.GetString(-943561970) & level.NivelEntrega.Value & StringTable.GetString(-943562510)
                    End If
                End If
                If DosParametros = True Then
                    sql = sql & StringTable.GetString(-943703865) & level.IndicePartida
                    AppGlobals.Connection.Ejecutar(sql, False)
                End If
            Next
        Next

        ' Clearing the flag after the last batch releases the polling loop in RefreshConsumables.
        _isInitialized = False
    End Sub

    Partial Private NotInheritable Class ShipmentFilter
        ''' <summary>
        ''' Each qualifying grid row gets one filter holding its id and optional start and end
        ''' dates, which RefreshConsumables copies onto every Equipo built for that id.
        ''' </summary>
        Private _orderDate As Date?
        Private _deliveryDate As Date?
        Private _id As Long
    End Class

End Class
