' Shows a contract's low consumables in a grid and registers their change. ActualizarReporte
' fetches the low consumables from the monitoring web service and writes one row per item. It then
' overlays today's pending events from the database, so that rows sharing a serial Tag form a
' group. A toolbar click, a grid click or a key press routes to one of these actions: opening a
' capture form, marking groups, or running CambiarBateria. CambiarBateria inserts an event record
' and its document, either inside a manual transaction confirmed by the web service or through the
' CambioConsumible save callback. LoadForContract must run first: it stores the contract and
' performs the one-time grid and toolbar setup, which Reset re-enables.
Imports DrataLor
Imports DrataLor.Estructuras

Public Class ConsumableForm

    ''' <summary>
    ''' Contract id passed to every web service call, query and opened form; it is replaced on each
    ''' LoadForContract call, even when setup is skipped.
    ''' </summary>
    Private lngContrato As Long = 0
    ''' <summary>
    ''' Guard for the one-time setup in LoadForContract; only Reset clears it.
    ''' </summary>
    Private blnCargado As Boolean = False

    Public Sub New()
        'Para evitar parpadeos
        Me.SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.DoubleBuffer Or ControlStyles.UserPaint, True)
        ' UpdateStyles applies the style bits set just above at once, before the designer
        ' components are created.
        Me.UpdateStyles()

        ' Esta llamada es exigida por el diseñador.
        InitializeComponent()

        ' Agregue cualquier inicialización después de la llamada a InitializeComponent().

    End Sub

    Public Sub LoadForContract(ByVal pLngContrato As Long)
        ' The contract is stored before the guard, so a control that is already loaded still uses
        ' the new contract for its next report, although its rows are not reloaded here.
        lngContrato = pLngContrato

        If blnCargado = True Then Exit Sub

        ' Window options are loaded for this control under the key returned by Nombre.
        AppGlobals.Languages.CargarOpcionesVentana(Me, 2, Me.Nombre, False, True, Nothing, True, Nothing)

        CargarConsumibles()

        blnCargado = True
    End Sub

    Private Sub CargarConsumibles()

        ' Columns are built only while the grid holds exactly one column; after the 21 additions
        ' below that test fails, so later calls after Reset keep the existing columns.
        If DataGrid.ColumnCount = 1 Then
            'Configuramos el Grid
            DataGrid.Columns.Clear()
            ' Layout is suspended while the columns are added, so the grid is not laid out again
            ' for each one; ResumeLayout and Refresh below apply everything in one pass.
            DataGrid.SuspendLayout()

            AppGlobals.AddGridColumn(Me.Nombre, DataGrid, "autorizado", 0, 16, DataGridViewContentAlignment.NotSet, tvTipoCampo.Image, 0, String.Empty)
            AppGlobals.AddGridColumn(Me.Nombre, DataGrid, ColumnaNumeroSerie, 3, 200, DataGridViewContentAlignment.NotSet, tvTipoCampo.Text, 0, String.Empty)
            AppGlobals.AddGridColumn(Me.Nombre, DataGrid, ColumnaConsumible, 1, 150, DataGridViewContentAlignment.NotSet, tvTipoCampo.Text, 0, String.Empty)
            AppGlobals.AddGridColumn(Me.Nombre, DataGrid, ColumnaNumeroParte, 6, 100, DataGridViewContentAlignment.NotSet, tvTipoCampo.Text, 0, String.Empty)
            AppGlobals.AddGridColumn(Me.Nombre, DataGrid, ColumnaUbicacion, 7, 150, DataGridViewContentAlignment.NotSet, tvTipoCampo.Text, 0, String.Empty)
            AppGlobals.AddGridColumn(Me.Nombre, DataGrid, "Description", 20, 150, DataGridViewContentAlignment.NotSet, tvTipoCampo.Text, 0, String.Empty)
            ' Check column read and written by the click handlers and the mark-all buttons; those
            ' cast its cells to DataGridViewDisableCheckBoxCell, so this column must produce cells
            ' of that type.
            AppGlobals.AddGridColumn(Me.Nombre, DataGrid, "Seleccionado", 0, 0, DataGridViewContentAlignment.MiddleCenter, tvTipoCampo.Check, 0, String.Empty)
            AppGlobals.AddGridColumn(Me.Nombre, DataGrid, "numeroconsumible", 2, 80, DataGridViewContentAlignment.NotSet, tvTipoCampo.Text, 0, String.Empty)
            AppGlobals.AddGridColumn(Me.Nombre, DataGrid, ColumnaCobertura, 25, 100, DataGridViewContentAlignment.NotSet, tvTipoCampo.Text, 0, String.Empty)
            AppGlobals.AddGridColumn(Me.Nombre, DataGrid, ColumnaPromedioCambio, 27, 50, DataGridViewContentAlignment.BottomRight, tvTipoCampo.DateNumber, 0, String.Empty)
            AppGlobals.AddGridColumn(Me.Nombre, DataGrid, ColumnaRendimientoOptimo, 26, 50, DataGridViewContentAlignment.BottomRight, tvTipoCampo.DateNumber, 0, String.Empty)
            AppGlobals.AddGridColumn(Me.Nombre, DataGrid, ColumnaDiasAlerta, 16, 50, DataGridViewContentAlignment.BottomRight, tvTipoCampo.Number, 2, String.Empty)
            AppGlobals.AddGridColumn(Me.Nombre, DataGrid, ColumnaDiasRestantes, 17, 50, DataGridViewContentAlignment.BottomRight, tvTipoCampo.DateNumber, 0, String.Empty)
            AppGlobals.AddGridColumn(Me.Nombre, DataGrid, ColumnaEstado, 12, 90, DataGridViewContentAlignment.MiddleCenter, tvTipoCampo.Combo, 0, String.Empty)
            AppGlobals.AddGridColumn(Me.Nombre, DataGrid, ColumnaPorcentajeSaludBateria, 21, 80, DataGridViewContentAlignment.BottomRight, tvTipoCampo.Percent, 0, String.Empty)
            AppGlobals.AddGridColumn(Me.Nombre, DataGrid, ColumnaNivelActual, 18, 80, DataGridViewContentAlignment.BottomRight, tvTipoCampo.Percent, 0, String.Empty)
            AppGlobals.AddGridColumn(Me.Nombre, DataGrid, ColumnaNivelReferencia, 13, 80, DataGridViewContentAlignment.BottomRight, tvTipoCampo.Percent, 0, String.Empty)
            AppGlobals.AddGridColumn(Me.Nombre, DataGrid, ColumnaNivelAlerta, 14, 80, DataGridViewContentAlignment.BottomRight, tvTipoCampo.Percent, 0, String.Empty)
            AppGlobals.AddGridColumn(Me.Nombre, DataGrid, ColumnaHorasRestantes, 11, 90, DataGridViewContentAlignment.BottomRight, tvTipoCampo.Numeric, 2, String.Empty)
            AppGlobals.AddGridColumn(Me.Nombre, DataGrid, "Minutes", 15, 60, DataGridViewContentAlignment.BottomRight, tvTipoCampo.Numeric, 2, String.Empty)
            AppGlobals.AddGridColumn(Me.Nombre, DataGrid, ColumnaCostoDiarioOperacion, 23, 150, DataGridViewContentAlignment.NotSet, tvTipoCampo.Text, 0, String.Empty)

            DataGrid.ResumeLayout()
            DataGrid.Refresh()
        End If

        ' The toolbar is built only when it is empty; ToolStrip_ItemClicked dispatches on item
        ' Name, so the names passed here must match its Case labels.
        If ToolStrip.Items.Count = 0 Then
            AppGlobals.AddToolStripSeparator(ToolStrip, MenuEncabezado, String.Empty)
            AppGlobals.AddToolStripButton(String.Empty, ToolStrip, MenuConsumibleSel, 14, Iconos.Products, String.Empty, 0, AddressOf ToolStrip_ItemClicked, String.Empty, 1)
            AppGlobals.AddToolStripButton(Me.Nombre, ToolStrip, MenuSerieSel, 2, Iconos.Serial, String.Empty, 0, AddressOf ToolStrip_ItemClicked, String.Empty, 1)
            AppGlobals.AddToolStripButton(Me.Nombre, ToolStrip, MenuSeleccionarTodos, 3, Iconos.Select_All, String.Empty, 0, AddressOf ToolStrip_ItemClicked, String.Empty, 1)
            AppGlobals.AddToolStripButton(String.Empty, ToolStrip, MenuConsumible, 15, MenuConsumible, String.Empty, 0, AddressOf ToolStrip_ItemClicked, String.Empty, 1)
        End If

        ' The search box is reloaded and cleared on every call, unlike the grid and the toolbar.
        SearchBox.Cargar(True)
        SearchBox.Borrar(String.Empty)

        StatusPanel.BackColor = AppGlobals.ColorPalette.FondoEstado
    End Sub

    Private Sub ToolStrip_ItemClicked(sender As Object, e As System.EventArgs)
        ' The clicked item's Name picks the action; with False, SeleccionarDeselecionarTodos
        ' processes every checked group, and with True only the group of the selected row.
        Select Case CType(sender, ToolStripItem).Name
            Case MenuConsumible
                ActualizarReporte()
            Case MenuConsumibleSel
                AbrirCuestionariosConsumible()
            Case MenuSerieSel
                ConsultarConsumible()
            Case MenuSeleccionarTodos
                SeleccionarDeselecionarTodos(False)
            Case MenuDesmarcarTodos
                SeleccionarDeselecionarTodos(True)
        End Select
    End Sub

    Private Sub GridResultados_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) _
                                            Handles DataGrid.CellClick
        ' Header clicks report RowIndex -1 and are ignored.
        If e.RowIndex < 0 Then Exit Sub

        If DataGrid.Columns(e.ColumnIndex).Name = "Seleccionado" Then
            ' Checking an unchecked box also checks the rows below it that share its serial Tag,
            ' stopping at the first differing Tag. For example, with Tags 7, 7, 9 on rows 3 to 5,
            ' a click on row 3 checks rows 3 and 4. Rows above it in the same group are not
            ' touched, and unchecking affects only the clicked row.
            If CBool(DataGrid.Rows(e.RowIndex).Cells("Seleccionado").Value) = False Then
                For intI As Integer = e.RowIndex To DataGrid.RowCount - 1
                    If CLng(DataGrid.Rows(intI).Cells(ColumnaNumeroSerie).Tag) <> CLng(DataGrid.Rows(e.RowIndex).Cells(ColumnaNumeroSerie).Tag) Then
                        Exit For
                    End If
                    DataGrid.Rows(intI).Cells("Seleccionado").Value = True
                Next intI
            Else
                'Toggle
                DataGrid.Rows(e.RowIndex).Cells("Seleccionado").Value = Not CBool(DataGrid.Rows(e.RowIndex).Cells("Seleccionado").Value)
            End If
        End If
    End Sub

    Private Sub CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) _
                                            Handles DataGrid.CellDoubleClick
        If e.RowIndex < 0 Then Exit Sub

        ' A double click on the serial column opens the questionnaire form; a double click on any
        ' other column opens the consumable form.
        Select Case CType(sender, DataGridView).Columns(e.ColumnIndex).Name
            Case ColumnaNumeroSerie
                AbrirCuestionariosConsumible()
            Case Else
                ConsultarConsumible()
        End Select
    End Sub

    Private Sub AbrirCuestionariosConsumible()

        ' Needs a selected row; ItemID reads the id from the serial column, and an id of 0 opens
        ' nothing.
        If DataGrid.SelectedRows.Count = 0 Then Exit Sub

        Dim lngServicio As Long = AppGlobals.Functions.ItemID(DataGrid, ColumnaNumeroSerie)
        If lngServicio = 0 Then Exit Sub

        AppGlobals.OpenFormByName(ItemOP_CapturaCuestionario, lngContrato, lngServicio, 2, 0, 0, 0, Nothing, Nothing, Nothing, Nothing, Nothing, False, 0, 0, 0)

    End Sub

    Private Sub GridResultados_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DataGrid.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                ConsultarConsumible()
                ' SuppressKeyPress stops the grid's own Enter handling, which would move the
                ' current cell down a row.
                e.SuppressKeyPress = True
        End Select
    End Sub

    Private Sub GridResultados_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles DataGrid.KeyPress
        Dim intAsci As Integer = Asc(e.KeyChar)

        ' Only ASCII letters and digits are forwarded: 65 to 90 for A to Z, 48 to 57 for 0 to 9,
        ' and 97 to 122 for a to z. The typed character becomes the start of the search text; for
        ' example, 'k' is 107. Every other key keeps the grid's default behaviour.
        If (intAsci >= 65 AndAlso intAsci <= 90) OrElse (intAsci >= 48 AndAlso intAsci <= 57) OrElse (intAsci >= 97 AndAlso intAsci <= 122) Then
            SearchBox.DarFoco(CStr(e.KeyChar), False)
            e.Handled = True
        End If

    End Sub

    Private Sub ConsultarConsumible()
        If DataGrid.SelectedRows.Count = 0 Then Exit Sub

        ' Same pattern as AbrirCuestionariosConsumible, but with the id taken from the consumable
        ' column.
        Dim lngConsumible As Long = AppGlobals.Functions.ItemID(DataGrid, ColumnaConsumible)
        If lngConsumible = 0 Then Exit Sub

        AppGlobals.OpenFormByName(ItemOP_CapturaConsumible, lngContrato, lngConsumible, 0, 0, 0, 0, Nothing, Nothing, Nothing, Nothing, Nothing, False, 0, 0, 0)

    End Sub

    Public Sub Reset()
        ' Does nothing before the first load; afterwards, clearing the flag and the rows makes the
        ' next LoadForContract run setup again, while the column and toolbar checks still skip
        ' rebuilding those.
        If blnCargado = False Then Exit Sub

        'Para que recargue el grid
        blnCargado = False
        DataGrid.Rows.Clear()
    End Sub

    Public ReadOnly Property Nombre() As String
        Get
            ' Fixed key passed to the language, grid and toolbar helpers and to the message
            ' lookups.
            Return "ConsumableForm"
        End Get
    End Property

    ''' <summary>
    ''' Rebuilds the grid in three passes. The first pass writes one row per low consumable from the
    ''' web service. The second overlays today's unfinished scheduled events from the database onto
    ''' the matching rows. The third makes every unmatched row inherit the group keys of the nearest
    ''' matched row above it.
    ''' </summary>
    Private Sub ActualizarReporte()
        Dim cadAdic As String = String.Empty
        Dim conV As New Fenleza.monitoreo.Operaciones

        conV.Timeout = 120000 '2 minutos de tiempo de espera
        conV.Url = My.MySettings.Default.Fenleza_monitoreo_Operaciones

        ' The wait cursor is set on the host form; Finally restores it even on the early exits,
        ' and it is reset again at the end.
        Me.FindForm.Cursor = Cursors.WaitCursor
        Dim conson() As Fenleza.monitoreo.Consumible2 = Nothing

        Try
            'Consultamos los consumibles que debe cambiar el cliente
            conson = conV.ObtenerConsumibleBajo(1, CInt(lngContrato))
            ' A null or empty result shows message 1 and returns before the grid is touched, so
            ' the previous rows stay on screen.
            If conson Is Nothing OrElse conson.Length = 0 Then
                MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Nombre, cadAdic, 1, String.Empty), MsgBoxStyle.Information, MonitoreoServicio)
                Exit Sub
            End If

        Catch ex As Exception
            ' Any exception from the web service is shown as a message and leaves the grid
            ' unchanged.
            MsgBox(ex.Message, MsgBoxStyle.Information, MonitoreoServicio)
            Exit Sub
        Finally
            Me.FindForm.Cursor = Cursors.Default
        End Try

        ' The state icons are looked up once, before the row loops.
        Dim imgNormal As Image = AppGlobals.Functions.IconosEstado.Images(BDNumeroEstadoConsumibleNormal)
        Dim imgPerdido As Image = AppGlobals.Functions.IconosEstado.Images(BDNumeroEstadoConsumibleBajo)
        Dim imgBajo As Image = AppGlobals.Functions.IconosEstado.Images(BDNumeroEstadoConsumibleBajo)
        'Cargamos los iconos

        Dim lstSeries As New List(Of String)

        DataGrid.SuspendLayout()
        'Llenamos de informacion los consumibles bajos
        DataGrid.Rows.Clear()
        ' After the clear, setting RowCount to the array length creates every row at once, so
        ' array position i fills grid row i.
        DataGrid.RowCount = conson.Length

        Dim lngIndice As Integer = 0
        For Each obj As Fenleza.monitoreo.Consumible2 In conson
            With DataGrid.Rows(lngIndice).Cells
                .Item(ColumnaNumeroSerie).Value = obj.NumeroSerie
                .Item("numeroconsumible").Value = obj.NumeroParte
                .Item("numeroconsumible").Tag = obj.IndiceConsumibleActual
                .Item("promediocambio").Value = obj.PromedioCambio
                .Item("fechacambio").Value = obj.UltimoCambio
                .Item("rendimientooptimo").Value = obj.RendimientoOptimo
                .Item("usocambio").Value = obj.ContadorActual - obj.ContadorUltimoCambio
                .Item("cobertura").Value = obj.Cobertura
                If obj.DiasRestantes = 1000000 Then
                    .Item(ColumnaDiasRestantes).Value = Nothing
                Else
                    .Item(ColumnaDiasRestantes).Value = obj.DiasRestantes
                End If
                .Item(ColumnaDiasAlerta).Value = obj.DiasAlerta
                .Item(ColumnaPorcentajeSaludBateria).Value = obj.NivelActual
                .Item("nivelalerta").Value = obj.NivelAlerta
                .Item("contadoractual").Value = obj.ContadorActual
                .Item("contadorultimocambio").Value = obj.ContadorUltimoCambio
                .Item(ColumnaCostoDiarioOperacion).Value = obj.Ubicacion
                .Item(ColumnaCostoDiarioOperacion).Tag = obj.IndiceEquipot121
                .Item(ColumnaConsumible).Value = obj.Descripcion
                .Item("autorizado").Value = imgNormal
                .Item("Seleccionado").Value = False
                ' One entry per row, in order, so an index into lstSeries is also a grid row
                ' index; the second pass relies on this through FindIndex. The same values form
                ' the IN list of the query.
                lstSeries.Add(CStr(obj.IndiceEquipot121))
            End With
            ' The row Tag marks a row that came from the service; MarcarTodos, DesmarcarTodos and
            ' SeleccionarDeselecionarTodos skip rows whose Tag is Nothing.
            DataGrid.Rows(lngIndice).Tag = obj.IndiceEquipot121
            lngIndice += 1
        Next obj

        If lstSeries.Count = 0 Then Exit Sub

        ' Server time is used for both date filters, so the client clock does not affect which
        ' events match; results are ordered by event and then by CampoAuxiliar2.
        Dim hoy As DateTime = AppGlobals.Connection.HoraServidor()
        Using dt As Data.DataTable = AppGlobals.Connection.Consultar("SELECT t150.RelacionEvento AS IndiceEquipot121, t180.NumeroSerie, t120.RelacionEvento AS ItemID, t120.FechaInspeccion, " & _
                            "t180.FechaProgramada, t120.Comentario, t180.Comentario AS MotivoReprogramacion, t120.IndiceConsumibleActual, " & _
                            "t123.IndiceArea, t123.Clave, t118.FotoTipoMimeItemID, t118.IndiceConsumible, t120.IndiceItemCalculo, " & _
                            "t120.IndiceItemDependencias FROM Equipot120 As t120 INNER JOIN Equipot180 AS t180 ON t180.RelacionEvento=t120.RelacionEvento " & _
                            "LEFT JOIN Equipot014 AS t014 ON t014.IndiceEvento=t120.IndiceEvento AND t014.FechaRevision='" & AppGlobals.Functions.FechaMySQL(hoy, True) & "' " & _
                            "LEFT JOIN Equipot150 As t150 ON t150.IndiceEquipot150=t180.IndiceEquipot150 LEFT JOIN CFGUbicaci121 As t121 " & _
                            "ON t121.IndiceEquipot121=t150.RelacionEvento LEFT JOIN CFGTipoCons118 AS t118 ON t118.RelacionEvento=t120.IndiceConsumibleActual " & _
                            "LEFT JOIN CFGUbicaci123 As t123 ON t123.IndiceArea=t121.IndiceArea WHERE t120.Finalizado=0 AND t180.FechaProgramada='" & AppGlobals.Functions.FechaMySQL(hoy, True) & "' " & _
                            "AND t180.SubEstado=1 AND t120.RelacionEvento IN (" & Join(lstSeries.ToArray, ",") & ") " & _
                            "ORDER BY t120.RelacionEvento, t120.CampoAuxiliar2", True)

            For Each r As Data.DataRow In dt.Rows
                ' Matches the row by string comparison of the id; -1 means that no grid row holds
                ' this id and the record is skipped, and if the id repeats, the first row wins.
                Dim intI As Integer = lstSeries.FindIndex(Function(x) x = CStr(r("IndiceEquipot121")))
                ' cuest becomes 1 when either date is present, with FechaProgramada taking
                ' precedence over FechaInspeccion as the source of fechaCuest.
                Dim cuest As Byte = 0
                Dim fechaCuest As DateTime = Nothing
                If Not r.IsNull("FechaProgramada") Then
                    fechaCuest = CDate(r("FechaProgramada"))
                    cuest = 1
                ElseIf Not r.IsNull("FechaInspeccion") Then
                    fechaCuest = CDate(r("FechaInspeccion"))
                    cuest = 1
                End If

                'Pintamos el renglon si esta revisado
                If intI > -1 Then
                    With DataGrid.Rows(intI).Cells
                        Dim strComentario As String = String.Empty
                        Dim lngIndiceReporte As Long = 0
                        ' A report comment and its event index are taken only when the column is
                        ' not null; otherwise the cell gets an empty string and a 0 Tag.
                        If Not r.IsNull("comentarioreporte") Then
                            lngIndiceReporte = CLng(r("IndiceEvento"))
                            ' Text values pass through DecodeCipherText before display.
                            strComentario = LicenseManager.DecodeCipherText(CStr(r("comentarioreporte")))
                        End If
                        'Mostramos el comentario de los reportes
                        .Item("description").Value = LicenseManager.DecodeCipherText(CStr(r("description")))
                        .Item("IndiceCaracteristicaItemCalculo").Value = LicenseManager.DecodeCipherText(CStr(r("IndiceCaracteristicaItemCalculo")))
                        .Item("IndiceCaracteristicaItemCalculo").Tag = CLng(r("IndiceItemDependencias"))
                        .Item("comentarioreporte").Value = strComentario
                        .Item("comentarioreporte").Tag = lngIndiceReporte
                        .Item("description").Tag = CLng(r("IndiceItemCalculo"))
                        ' The serial Tag becomes the event index; it is the group key compared by
                        ' the click handler, by SeleccionarDeselecionarTodos and by
                        ' CambioConsumible.
                        .Item(ColumnaNumeroSerie).Tag = CLng(r("IndiceEvento"))
                        .Item("NumeroSerie").Value = CStr(r("NumeroSerie"))
                        .Item(ColumnaConsumible).Tag = CStr(r("Clave"))

                        'Si cambia la Bateria
                        If Not CStr(r(ColumnaNumeroSerie)).EndsWith(CStr(.Item(ColumnaNumeroSerie).Value)) Then
                            ' The checkbox is hidden when the record's serial value does not end
                            ' with the row's serial text; for example, "AB-123" against "123"
                            ' keeps the box shown.
                            CType(.Item("Seleccionado"), DataGridViewDisableCheckBoxCell).Mostrado = False
                        End If

                        Dim byt As Byte = 1
                        ' byt starts at 1 and drops to 0 when the event date is before today's
                        ' local date, or when Estatus is 1. For example, an event dated yesterday
                        ' gets the imgPerdido icon and a hidden checkbox.
                        If cuest = 1 AndAlso fechaCuest < DateAndTime.Now.Date Then
                            byt = 0
                        ElseIf CByte(r("Estatus")) = 1 Then
                            byt = 0
                        End If

                        If byt = 0 Then
                            .Item("autorizado").Value = imgPerdido
                            CType(.Item("Seleccionado"), DataGridViewDisableCheckBoxCell).Mostrado = False
                        Else
                            .Item("autorizado").Value = imgBajo
                        End If

                        ' Estatus is kept on the icon cell, so the third pass can carry it down to
                        ' the rows that follow.
                        .Item("autorizado").Tag = CByte(r("Estatus"))
                    End With
                End If
            Next r
        End Using

        Dim serieActual As Long = 0
        Dim itemActual As Long = 0
        Dim estadoActual As Byte = 0

        ' Rows that the query did not fill have a Nothing description. Their detail cells are
        ' cleared, and they take the serial Tag, the item Tag and the hidden-checkbox state of the
        ' last filled row above them, which makes them part of its group. For example, row 0
        ' filled with Tag 55 and Estatus 1, followed by unfilled row 1, gives row 1 Tag 55 and a
        ' hidden box. Unfilled rows before any filled row get 0 Tags.
        For Each fr As DataGridViewRow In DataGrid.Rows
            With fr.Cells
                If .Item("description").Value Is Nothing Then
                    .Item("description").Value = Nothing
                    .Item("IndiceCaracteristicaItemCalculo").Value = Nothing
                    .Item("IndiceCaracteristicaItemCalculo").Tag = Nothing
                    .Item("comentarioreporte").Value = Nothing
                    .Item("comentarioreporte").Tag = Nothing
                    .Item("NumeroSerie").Value = Nothing
                    .Item(ColumnaConsumible).Tag = Nothing
                    .Item("autorizado").Value = imgNormal
                    .Item("autorizado").Tag = Nothing
                    .Item(ColumnaNumeroSerie).Value = Nothing
                    .Item(ColumnaNumeroSerie).Tag = serieActual
                    .Item("description").Tag = itemActual
                    If estadoActual = 1 Then
                        CType(.Item("Seleccionado"), DataGridViewDisableCheckBoxCell).Mostrado = False
                    End If
                Else
                    ' Filled rows always have these three Tags set by the second pass, so the
                    ' conversions here read real values.
                    itemActual = CLng(.Item("description").Tag)
                    serieActual = CLng(.Item(ColumnaNumeroSerie).Tag)
                    estadoActual = CByte(.Item("autorizado").Tag)
                End If
            End With
        Next fr

        DataGrid.ResumeLayout()
        ' The count includes every row, hidden ones too.
        CountLabel.Text = AppGlobals.Functions.Formato(DataGrid.Rows.Count, tvTipoCampo.Numeric, 0, True, False)
        Me.FindForm.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' The search box raises this event to obtain the grid and toolbar it filters; both are
    ''' returned through the ByRef parameters.
    ''' </summary>
    Private Sub Buscar_Buscar(ByRef pGrid As System.Windows.Forms.DataGridView, ByRef pToolStrip As System.Windows.Forms.ToolStrip) Handles SearchBox.Buscar
        pGrid = DataGrid
        pToolStrip = ToolStrip
    End Sub

    Public Sub FocusSearchBox()
        SearchBox.DarFoco(String.Empty, False)
    End Sub

    Private Sub Buscar_QuitarFoco(ByVal pLimpiar As Boolean) Handles SearchBox.QuitarFoco
        ' When the search box gives up focus, focus returns to the grid; pLimpiar is not used
        ' here.
        DataGrid.Select()
    End Sub

    Public Sub FocusGrid()
        AppGlobals.Functions.DarFoco(DataGrid, False)
    End Sub

    Public Sub ClearSearchFocus()
        SearchBox.DarFoco(String.Empty, False)
    End Sub

    Private Sub MarcarTodos(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckAllButton.Click
        For Each fr As DataGridViewRow In DataGrid.Rows
            If fr.Tag Is Nothing Then Continue For

            ' Only visible service rows whose checkbox is shown are checked; rows hidden after a
            ' successful change and rows with a hidden box stay as they are.
            If fr.Visible = True And CType(fr.Cells("Seleccionado"), DataGridViewDisableCheckBoxCell).Mostrado = True Then
                fr.Cells("Seleccionado").Value = True
            End If
        Next fr
    End Sub

    Private Sub DesmarcarTodos(ByVal sender As Object, ByVal e As System.EventArgs) Handles UncheckAllButton.Click
        For Each fr As DataGridViewRow In DataGrid.Rows
            If fr.Tag Is Nothing Then Continue For

            ' Mirror of MarcarTodos, clearing the checkbox instead.
            If fr.Visible = True And CType(fr.Cells("Seleccionado"), DataGridViewDisableCheckBoxCell).Mostrado = True Then
                fr.Cells("Seleccionado").Value = False
            End If
        Next fr
    End Sub

    ''' <summary>
    ''' With pSeleccionar False, walks every row under a progress bar and processes each checked
    ''' group. With True, starts at the first row of the selected row's group, processes that single
    ''' group and stops. In both modes each group is passed to CambiarBateria.
    ''' </summary>
    Private Sub SeleccionarDeselecionarTodos(ByVal pSeleccionar As Boolean)

        If DataGrid.SelectedRows.Count = 0 Then Exit Sub

        Dim i As Integer
        Dim row As DataGridViewRow

        ' One web service client is shared by every CambiarBateria call in this run.
        Dim conV As New Fenleza.monitoreo.Operaciones
        conV.Timeout = 120000 '2 minutos de tiempo de espera
        conV.Url = My.MySettings.Default.Fenleza_monitoreo_Operaciones

        Dim intPrimerRegistro As Integer = 0
        Dim blnGuardado As Boolean = False

        If pSeleccionar = False Then
            ' The progress maximum is the row count; Avanzar is called once per loop pass in this
            ' mode.
            AppGlobals.Functions.IniciarProgreso(1, True, DataGrid.Rows.Count, Me.FindForm)
        Else
            'Seleccionamos todos los anteriores hasta el limite inferior
            intPrimerRegistro = DataGrid.SelectedRows(0).Index
            ' Walks upward from the selected row and sets the start to the row after the first one
            ' whose serial Tag differs, or to row 0 when the group starts there.
            For intI As Integer = intPrimerRegistro To 0 Step -1
                ' For example, if the selected row is 5, rows 3 to 5 have Tag 7 and row 2 has Tag
                ' 4, the start becomes 3.
                If CLng(DataGrid.SelectedRows(0).Cells(ColumnaNumeroSerie).Tag) <> CLng(DataGrid.Rows(intI).Cells(ColumnaNumeroSerie).Tag) Then
                    intPrimerRegistro = intI + 1
                    Exit For
                End If
                intPrimerRegistro = intI
            Next intI
        End If

        For i = intPrimerRegistro To DataGrid.RowCount - 1
            If pSeleccionar = False Then
                AppGlobals.Functions.Avanzar()
            End If

            row = DataGrid.Rows(i)

            If row.Tag Is Nothing Then Continue For
            If row.Visible = False Then Continue For

            'Recuperamos el consumible del equipo seleccionado
            If CBool(row.Cells("Seleccionado").Value) = True OrElse pSeleccionar = True Then
                ' The group is collected from row i downward while the serial Tag stays equal.
                ' Setting i to intI - 1 makes the loop's own increment land on the first row of
                ' the next group. For example, with rows 0 to 2 tagged 7 and row 3 tagged 9, i
                ' becomes 2 and the next pass starts at 3.
                Dim lstSeries As New List(Of String)
                Dim lstRows As New List(Of DataGridViewRow)

                For intI As Integer = i To DataGrid.Rows.Count - 1
                    If CLng(DataGrid.Rows(intI).Cells(ColumnaNumeroSerie).Tag) = CLng(DataGrid.Rows(i).Cells(ColumnaNumeroSerie).Tag) Then
                        lstSeries.Add(CStr(DataGrid.Rows(intI).Cells("numeroconsumible").Value))
                        lstRows.Add(DataGrid.Rows(intI))
                    Else
                        i = intI - 1
                        Exit For
                    End If
                Next intI

                ' The interactive transaction path of CambiarBateria is used only in the all-rows
                ' mode; the single-group mode takes the callback path. An empty result means
                ' success.
                Dim strErr As String = CambiarBateria(row, lstSeries, conV, pSeleccionar = False)

                If strErr.Length > 0 Then
                    ' On an error the user chooses whether to go on: No selects the failed row and
                    ' stops the run, while Yes continues with the following rows.
                    If MsgBox(strErr & ", " & MenuCapCuestionarioPregunta, MsgBoxStyle.YesNo Or MsgBoxStyle.Information, MonitoreoServicio) = MsgBoxResult.No Then
                        'Seleccionamos el registro que no se actualizo
                        row.Selected = True
                        Exit For
                    End If
                Else
                    ' The rows of a saved group are hidden, so the Visible check and the mark-all
                    ' buttons skip them from now on.
                    For Each frRow As DataGridViewRow In lstRows
                        frRow.Visible = False
                    Next frRow
                    blnGuardado = True
                End If
                lstRows.Clear()

                ' Single-group mode stops after its one group, whether or not the change
                ' succeeded.
                If pSeleccionar Then Exit For
            End If
        Next i

        ' The progress bar opened above is closed only in the mode that opened it.
        If pSeleccionar = False Then AppGlobals.Functions.TerminarProgreso()
        'Consultamos los reportes, once the run no longer walks the grid's rows
        If blnGuardado AndAlso pSeleccionar = False Then ActualizarReporte()

    End Sub

    ''' <summary>
    ''' Registers a change for the group whose first row is fr and whose consumable values are in
    ''' pLstSeries. It finds the current contract condition for the serial and loads the contract's
    ''' averages by slot. It then collects the matching events into a VolumeGroup and inserts an
    ''' event and its document for that group. It returns a message text on failure and an empty
    ''' string on success.
    ''' </summary>
    Private Function CambiarBateria(ByVal fr As DataGridViewRow, ByVal pLstSeries As List(Of String), ByVal pWs As Fenleza.monitoreo.Operaciones, ByVal pMostrarPregunta As Boolean) As String

        ' Rounded to two places by Decimal.Round, which rounds halves to even: 12.345 becomes
        ' 12.34.
        Dim strUsoCambio As String = " Uso de la bateria " & CStr(Decimal.Round(CDec(fr.Cells(ColumnaPorcentajeSaludBateria).Value), 2)) & " horas."
        Dim strDescripcion As String = CStr(fr.Cells(ColumnaConsumible).Tag)
        ' Three slots indexed by IndiceFila - 1, so IndiceFila must be between 1 and 3; a slot
        ' left at 0 is skipped by the loop below.
        Dim lngPromedioTransaccion() As Long = New Long() {0, 0, 0}
        ' These values come from the Tags that ActualizarReporte stored on the group's first row:
        ' the dependency Tag, the report index Tag and its comment, and the serial Tag.
        Dim lngContadorUltimoCambio As Long = CLng(fr.Cells("IndiceCaracteristicaItemCalculo").Tag)
        Dim lngNuevoContador As Long = CLng(fr.Cells("comentarioreporte").Tag)
        Dim strComentario As String = CStr(fr.Cells("comentarioreporte").Value)
        Dim lngSerie As Long = CLng(fr.Cells(ColumnaNumeroSerie).Tag)

        ' Server time is passed to AnalizarPromedio as the reference date.
        Dim hoy As DateTime = AppGlobals.Connection.HoraServidor()
        ' The current consumable index from the web service, sent back with the new event id in
        ' the interactive path.
        Dim indiceEquipo As Long = CLng(fr.Cells("numeroconsumible").Tag)

        Dim lngCondicion As Long = AppGlobals.Connection.IndiceCondicionContratoVigente(lngSerie, DateTime.MinValue, DateTime.MinValue)
        ' Without a current condition nothing is written; the caller receives message 3.
        If lngCondicion = 0 Then Return AppGlobals.Languages.MensajePantallaReferencia(Nombre, String.Empty, 3, String.Empty)

        'Buscamos el promedio de cada bateria
        Using dt As Data.DataTable = AppGlobals.Connection.Consultar("SELECT IndiceFila, PromedioCambio FROM Equipot009 WHERE IndiceTabla=" & CStr(lngContrato) & " ORDER BY IndiceFila ASC", True)
            ' When the contract has no stored averages, nothing is written and message 4 is
            ' returned.
            If dt.Rows.Count > 0 Then
                For Each dr As DataRow In dt.Rows
                    lngPromedioTransaccion(CInt(dr("IndiceFila")) - 1) = CLng(dr("PromedioCambio"))
                Next dr
            Else
                Return AppGlobals.Languages.MensajePantallaReferencia(Nombre, String.Empty, 4, String.Empty)
            End If
        End Using

        Dim conPromDef As New Collection
        Using dt As Data.DataTable = AppGlobals.Connection.Consultar("SELECT t004.IndiceFila, t004.NumeroEntradas, t004.NumeroActualizaciones, t013.IndiceEvento, t013.ItemID, " & _
                        "t013.IndiceEventoCaptura, t013.UsuarioEnc, IFNULL(t013.EventoRelacion2,0) AS EventoRelacion2 " & _
                        "FROM Equipot004 As t004 INNER JOIN Equipot013 As t013 " & _
                        "ON t013.IndiceEvento=t004.IndiceEvento WHERE t013.TipoEvento=" & CStr(CByte(6)) & " AND t013.SubTipo=" & CStr(116) & _
                        " AND t013.IndiceCondicion=" & CStr(lngCondicion) & " AND t004.IndiceEquipot121=" & CStr(lngSerie), True)

            Dim DefB As Byte = 0
            Dim defI As Integer = 0
            For intI As Integer = 0 To 2
                If lngPromedioTransaccion(intI) > 0 Then
                    ' Filters the already-loaded events in memory for the rows whose IndiceFila
                    ' equals the value stored in this slot.
                    Dim clconds() As Data.DataRow = dt.Select("IndiceFila=" & CStr(lngPromedioTransaccion(intI)))

                    If clconds.Length > 0 Then
                        For Each cl As Data.DataRow In clconds
                            ' Only events whose consumable value is in the group's list count;
                            ' DefB records that at least one matched.
                            If pLstSeries.FindIndex(Function(x) x = CStr(cl("numeroconsumible"))) > -1 Then
                                DefB = 1
                                defI += 1

                                Dim lngIndicePromedioRef As Long = 0

                                ' IFNULL in the query turns a missing EventoRelacion2 into 0, so
                                ' 0 falls back to the event index.
                                If CLng(cl("EventoRelacion2")) <> 0 Then
                                    lngIndicePromedioRef = CLng(cl("EventoRelacion2"))
                                Else
                                    lngIndicePromedioRef = CLng(cl("IndiceEvento"))
                                End If

                                ' An average is computed for each matching event, with the chosen
                                ' reference index.
                                Dim PromV As Decimal = AppGlobals.Connection.AnalizarPromedio(lngPromedioTransaccion(intI), lngSerie, hoy, lngCondicion, CLng(cl("IndiceEvento")), lngIndicePromedioRef)

                                Dim e As ServiceEventProcessor.VolumeGroup = Nothing

                                ' Groups are keyed by the condition text. lngCondicion is fixed
                                ' for the whole call, so the first match creates the only
                                ' VolumeGroup from its own fields, and each later match only adds
                                ' its volume to it.
                                If Not conPromDef.Contains(CStr(lngCondicion)) Then
                                    e = New ServiceEventProcessor.VolumeGroup
                                    With e
                                        ._contractCondition = lngCondicion
                                        ._serviceIndex = CLng(cl("IndiceItemCalculo"))
                                        ._eventType = CType(CByte(cl("ItemID")), srTipoEvento)
                                        ._subType = CInt(cl("UsuarioEnc"))
                                    End With
                                    conPromDef.Add(e, CStr(lngCondicion))
                                Else
                                    e = CType(conPromDef(CStr(lngCondicion)), ServiceEventProcessor.VolumeGroup)
                                End If

                                e.AddVolume(CLng(cl("IndiceEquipot121")), PromV)
                            End If
                        Next cl
                    End If
                End If
            Next intI

            ' When nothing matched, the message lists the group's values, for example "No hay
            ' consumibles con promedio registrado para: A1, B2.".
            If DefB = 0 Then Return "No hay consumibles con promedio registrado para: " & Join(pLstSeries.ToArray, ", ") & "."
        End Using

        For Each e As ServiceEventProcessor.VolumeGroup In conPromDef
            Dim cpdatos As Fenleza.frmDatos.GuardadoHandler = Nothing
            If pMostrarPregunta Then
                ' In the interactive path autocommit is switched off so the event insert and its
                ' document are committed or rolled back together, depending on the web service
                ' result, and switched on again after. The other path hands CambioConsumible over
                ' as the save callback instead.
                AppGlobals.Connection.Ejecutar("SET AUTOCOMMIT=0", False)
            Else
                ' The callback path registers CambioConsumible as the save handler.
                cpdatos = New Fenleza.frmDatos.GuardadoHandler(AddressOf CambioConsumible)
            End If

            Try
                ' The new event id links the document, the web service update and, on the callback
                ' path, CambioConsumible.
                Dim lngNuevoCuestionario As Long = ServiceEventProcessor.InsertEventRecord(lngContrato, e._serviceIndex, e._contractCondition, e._eventType, e._subType, AppGlobals.Connection)
                If pMostrarPregunta Then
                    If ServiceEventProcessor.ProcessEventDocument(lngContrato, lngNuevoCuestionario, cpdatos, pMostrarPregunta, Nothing, True, e, 0, Nothing, AppGlobals.Connection, strUsoCambio, strDescripcion, lngContadorUltimoCambio, lngNuevoContador, strComentario) Then
                        'Guardamos el indice del reporte
                        If pWs.ActualizarIndiceEvento(lngNuevoCuestionario, indiceEquipo) Then
                            ' Both the document and the service update succeeded, so the
                            ' transaction is committed and autocommit is switched back on.
                            AppGlobals.Connection.Ejecutar("COMMIT", False)
                            AppGlobals.Connection.Ejecutar("SET AUTOCOMMIT=1", False)
                        Else
                            AppGlobals.Connection.Ejecutar("ROLLBACK", False)
                            AppGlobals.Connection.Ejecutar("SET AUTOCOMMIT=1", False)
                            ' A failed service update discards the event and returns message 6.
                            Return AppGlobals.Languages.MensajePantallaReferencia(Nombre, String.Empty, 6, String.Empty)
                        End If
                    Else
                        AppGlobals.Connection.Ejecutar("ROLLBACK", False)
                        AppGlobals.Connection.Ejecutar("SET AUTOCOMMIT=1", False)
                        ' A failed document discards the event and returns message 7.
                        Return AppGlobals.Languages.MensajePantallaReferencia(Nombre, String.Empty, 7, String.Empty)
                    End If
                Else
                    ' The callback path ignores the result; CambioConsumible removes the rows that
                    ' were changed.
                    ServiceEventProcessor.ProcessEventDocument(lngContrato, lngNuevoCuestionario, cpdatos, pMostrarPregunta, Nothing, True, e, 0, Nothing, AppGlobals.Connection, strUsoCambio, strDescripcion, lngContadorUltimoCambio, lngNuevoContador, strComentario)
                End If
            Catch When pMostrarPregunta
                ' An error in the interactive path rolls back and switches autocommit on again too.
                AppGlobals.Connection.Ejecutar("ROLLBACK", False)
                AppGlobals.Connection.Ejecutar("SET AUTOCOMMIT=1", False)
                ' The exception is rethrown after the rollback; on the callback path the When
                ' filter is false, so exceptions pass through without a rollback.
                Throw
            End Try
        Next e

        ' An empty string tells SeleccionarDeselecionarTodos to hide the group's rows.
        Return String.Empty

    End Function

    ''' <summary>
    ''' Save callback: reads the detail records of event lngid, matches each grid row by consumable
    ''' value and serial Tag, reports each match to the web service, and removes the rows the
    ''' service accepted.
    ''' </summary>
    Private Sub CambioConsumible(ByVal lngid As Long, ByVal pRegistrado As Boolean)
        Dim conV As New Fenleza.monitoreo.Operaciones
        conV.Timeout = 120000 '2 minutos de tiempo de espera
        conV.Url = My.MySettings.Default.Fenleza_monitoreo_Operaciones
        ' Rows are collected and removed after the loops, because removing them while enumerating
        ' DataGrid.Rows would break the enumeration.
        Dim seleccionados As New List(Of DataGridViewRow)
        'Verificamos todos los consumibles que cambio el cliente responsable
        Using dt As Data.DataTable = AppGlobals.Connection.Consultar("SELECT * FROM Equipot006 WHERE IndiceEvento=" & CStr(lngid), True)
            For Each fr As DataGridViewRow In DataGrid.Rows
                For Each r As Data.DataRow In dt.Rows
                    ' A row matches a record only when both its consumable value and its serial
                    ' Tag match; for example, value "A1" with Tag 55 matches a record holding "A1"
                    ' and 55.
                    If CStr(fr.Cells("numeroconsumible").Value) = CStr(r("ItemIDEquipot120")) AndAlso CLng(fr.Cells(ColumnaNumeroSerie).Tag) = CLng(r("IndiceEquipot121")) Then
                        ' A row is kept for removal only when the service returns True for its
                        ' update.
                        If conV.ActualizarIndiceEvento(CLng(r("IndiceEvento")), CLng(fr.Cells("numeroconsumible").Tag)) Then
                            seleccionados.Add(fr)
                        End If
                    End If
                Next r
            Next fr
        End Using
        For Each es As DataGridViewRow In seleccionados
            DataGrid.Rows.Remove(es)
        Next es
    End Sub

End Class
