' Lists the auxiliary lines stored for one header record in a grid, adds a sum line, and lets the
' user open related forms, cancel or delete a line, or restock an order. LoadDocument stores the
' two ids, runs one-time setup (captions, company data, toolbar and columns) behind
' mbInicializado, and then always refills the grid through Inicializar_Grid. Inicializar_Grid puts
' ids and code lists into row and cell Tag properties. EditarFila, EliminarFila and
' ReabastecerPedido later read those Tags back, so the layout of the Tags is a contract between
' them. Every method that changes the database ends by calling Inicializar_Grid so the grid shows
' the new state, and Clear resets the flag so the next load repeats setup.
Imports DrataLor
Imports DrataLor.Estructuras

Public NotInheritable Class WorkflowLinesPanel

    ''' <summary>
    ''' Set to True by LoadDocument after setup and back to False by Clear. While it is True,
    ''' LoadDocument skips captions, company data and menu building and only reloads rows.
    ''' </summary>
    Private mbInicializado As Boolean = False

    ''' <summary>
    ''' mlIdMov goes to the company-data lookup, the "CDG" permission check and every form opened
    ''' from here. miTipomov is the IDFOLIOCAB value that Inicializar_Grid filters rows by.
    ''' </summary>
    Private mlIdMov As Long, miTipomov As Long
    ''' <summary>
    ''' Passed to MostrarDatosEmpresa before CargarMenu runs. Its DecimalCantidades sets the
    ''' decimals of the quantity columns and its DecimalImportesVenta sets the decimals of the sum
    ''' line, so it must be set before the columns are built.
    ''' </summary>
    Private mc_PRVP As celEmpresa

    Public FlowLine As DrataLor.clsLineaFlujoTrabajo

    Public Sub New()
        MyBase.New()

        ' User painting with double buffering draws the control off-screen and skips the separate
        ' background erase, which reduces flicker when the grid repaints; UpdateStyles applies the
        ' change before the designer controls are created.
        Me.SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.UserPaint Or ControlStyles.DoubleBuffer, True)
        Me.UpdateStyles()

        InitializeComponent()

    End Sub

    ''' <summary>
    ''' Inicializa el control
    ''' </summary>
    ''' <param name="lIdMov"></param>
    ''' <param name="lTipomov"></param>
    Public Sub LoadDocument(ByVal lIdMov As Long, ByVal lTipomov As Long)

        ' The ids are stored on every call, not only the first, so calling LoadDocument again with
        ' a different lTipomov reloads the grid for that header.
        mlIdMov = lIdMov : miTipomov = lTipomov

        If Not mbInicializado Then

            ' Loads the control's captions under the key returned by Nombre ("Pedidos"), the same
            ' key the toolbar and column helpers use.
            AppGlobals.Languages.CargarOpcionesVentana(Me, 2, Me.Nombre, False, True, Nothing, True, Nothing)
            AppGlobals.Variables.MostrarDatosEmpresa(AppGlobals.Connection, mc_PRVP, mlIdMov, False)

            CargarMenu()

            mbInicializado = True

        End If

        ' Runs on first and repeat calls alike, so every LoadDocument re-reads the rows from the
        ' database.
        Me.Inicializar_Grid()

    End Sub

    Private Sub CargarMenu()
        ' Buttons are added only while the toolbar is empty, so repeating setup after Clear does
        ' not duplicate them. Every button is wired to MenuClick, which dispatches on the button's
        ' Name.
        If ToolBar.Items.Count = 0 Then

            AppGlobals.AddToolStripSeparator(ToolBar, "Movimientos", "")

            AppGlobals.AddToolStripButton(Me.Nombre, ToolBar, "mnuEditar", 3, "Editar", "", 0, AddressOf MenuClick, "", 1)
            AppGlobals.AddToolStripButton(Me.Nombre, ToolBar, "mnuEliminar", 4, "Editar", "", 0, AddressOf MenuClick, "", 1)
            AppGlobals.AddToolStripButton(Me.Nombre, ToolBar, "mnuEliminarRenglon", 5, "Editar", "", 0, AddressOf MenuClick, "", 1)

            ' The "Consultas" group is added only when the "CDG" permission holds for mlIdMov.
            ' Without it, mnuCodigos and mnuCanceladas do not exist, and EliminarFila and
            ' ReabastecerPedido cannot be reached from the toolbar.
            If LicenseManager.HasPermission("CDG", mlIdMov) Then
                AppGlobals.AddToolStripSeparator(ToolBar, "Consultas", "")
                AppGlobals.AddToolStripButton(Me.Nombre, ToolBar, "mnuCodigos", 6, "mnuCodigos", "", 0, AddressOf MenuClick, "", 1)
                AppGlobals.AddToolStripButton(Me.Nombre, ToolBar, "mnuCanceladas", 7, "mnuCanceladas", "", 0, AddressOf MenuClick, "", 1)
            End If

            AppGlobals.AddToolStripSeparator(ToolBar, "Preparar", "")

            ' Unlike the other buttons, this one passes an empty form name to the helper. In
            ' MenuClick it only reloads the grid.
            AppGlobals.AddToolStripButton("", ToolBar, "mnuReabastecer", 15, "mnuReabastecer", "", 0, AddressOf MenuClick, "", 1)

        End If

        ' Columns are rebuilt only while the grid holds exactly one column. After the nine columns
        ' below are added the test fails, so later setup passes leave them alone.
        If LinesGrid.ColumnCount = 1 Then

            LinesGrid.Columns.Clear()

            ' Layout is suspended while the columns are added and resumed afterwards, so the grid
            ' recalculates its layout once instead of once per column.
            LinesGrid.SuspendLayout()

            AppGlobals.AddGridColumn(Me.Nombre, LinesGrid, "Columna1", 11, 200, DataGridViewContentAlignment.MiddleLeft, tvTipoCampo.tvtCadena, 0, "")
            AppGlobals.AddGridColumn(Me.Nombre, LinesGrid, "ColumnaIconos", 3, 80, DataGridViewContentAlignment.MiddleLeft, tvTipoCampo.tvtCadena, 0, "")
            AppGlobals.AddGridColumn(Me.Nombre, LinesGrid, "COLUMNAREFERENCIA", 19, 140, DataGridViewContentAlignment.MiddleLeft, tvTipoCampo.tvtCadena, 0, "")

            AppGlobals.AddGridColumn(Me.Nombre, LinesGrid, "CtrlMasterPro", 4, 125, DataGridViewContentAlignment.MiddleCenter, tvTipoCampo.tvtCadenaCL, 0, "")

            AppGlobals.AddGridColumn(Me.Nombre, LinesGrid, "ColumnaTipoMovimiento", 8, 60, DataGridViewContentAlignment.MiddleCenter, tvTipoCampo.tvtCadena, 0, "")
            ' These four numeric columns use mc_PRVP.DecimalCantidades and are the same four that
            ' Inicializar_Grid passes to ProcesarColumnaSuma for totals.
            AppGlobals.AddGridColumn(Me.Nombre, LinesGrid, "COLUMNACANTIDADOPERACION", 13, 80, DataGridViewContentAlignment.MiddleRight, tvTipoCampo.tvtNumericoDecimales, mc_PRVP.DecimalCantidades, "")
            AppGlobals.AddGridColumn(Me.Nombre, LinesGrid, "COLUMNACANTIDADOPERACIONPIEZA", 14, 80, DataGridViewContentAlignment.MiddleRight, tvTipoCampo.tvtNumericoDecimales, mc_PRVP.DecimalCantidades, "")
            AppGlobals.AddGridColumn(Me.Nombre, LinesGrid, "COLUMNACANTID0", 5, 80, DataGridViewContentAlignment.MiddleRight, tvTipoCampo.tvtNumericoDecimales, mc_PRVP.DecimalCantidades, "")
            AppGlobals.AddGridColumn(Me.Nombre, LinesGrid, "ColumnaPrecio", 9, 80, DataGridViewContentAlignment.MiddleRight, tvTipoCampo.tvtNumericoDecimales, mc_PRVP.DecimalCantidades, "")

            LinesGrid.ResumeLayout()
            LinesGrid.Refresh()

        End If

    End Sub

    ''' <summary>
    ''' Maps each button name to an action: the three edit buttons select an EditarFila branch,
    ''' mnuReabastecer reloads the grid, mnuCodigos goes to EliminarFila and mnuCanceladas goes to
    ''' ReabastecerPedido. Any other name does nothing.
    ''' </summary>
    Private Sub MenuClick(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim ctrItem As ToolStripItem = CType(sender, ToolStripItem)

        Select Case ctrItem.Name
            Case "mnuEditar"
                Me.EditarFila(dcTipoObjeto.tpoDesFolLinMovimientos)

            Case "mnuEliminar"
                Me.EditarFila(dcTipoObjeto.tpoDetallesProductoPedimento)

            Case "mnuEliminarRenglon"
                Me.EditarFila(dcTipoObjeto.tpoSeriesProductoFlujoTrabajo)

            Case "mnuReabastecer"
                Me.Inicializar_Grid()

            Case "mnuCodigos"
                Me.EliminarFila()

            Case "mnuCanceladas"
                Me.ReabastecerPedido()

        End Select

    End Sub

    ''' <summary>
    ''' Opens forms for the first selected row according to piTipoObjeto. It reads the Tags set by
    ''' Inicializar_Grid: the row Tag holds IDDESFOLAUX, the COLUMNAORDENCOMPRA Tag holds an order
    ''' list, the COLUMNASOBRE Tag holds a comma list of idpedido values, and the ColumnaMat Tag
    ''' holds either an original product id or a negated operation type.
    ''' </summary>
    Private Sub EditarFila(ByVal piTipoObjeto As dcTipoObjeto)
        Dim sCodigos As String

        ' Only SelectedRows(0) is used, even when several rows are selected.
        If LinesGrid.SelectedRows.Count = 0 Then Exit Sub

        Select Case piTipoObjeto

            Case dcTipoObjeto.tpoDesFolLinMovimientos 'Movimientos

                ' A row whose Tag was never set converts to 0 through CLng, so such rows show
                ' message 6 instead of opening the movement form.
                If CLng(LinesGrid.SelectedRows(0).Tag) = 0 Then
                    MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, "", 6, ""), MsgBoxStyle.Information, "Fenleza") : Exit Sub
                End If

                ' DespuesGuardar is passed as the callback, so the movement form can step to the
                ' previous or next grid row without closing.
                AppGlobals.OpenFormByName("frm_alMovimiento", mlIdMov, CLng(LinesGrid.SelectedRows(0).Tag), piTipoObjeto, 0, 0, 0, dcTipoObjeto.tpoNinguno, Nothing, Nothing, Nothing, AddressOf DespuesGuardar, False, 0, 0, 0)


            Case dcTipoObjeto.tpoDetallesProductoPedimento 'Pedimentos


                'Órden de compra
                sCodigos = CStr(LinesGrid.SelectedRows(0).Cells("COLUMNAORDENCOMPRA").Tag)

                ' A Nothing tag exits silently, while an empty string shows message 2. The two
                ' cases are checked in that order because Length on Nothing would throw.
                If sCodigos Is Nothing Then Exit Sub
                If sCodigos.Length = 0 Then
                    MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, "", 2, ""), MsgBoxStyle.Information, "Fenleza") : Exit Sub
                End If

                ' Splits on ", ", the separator the Tag lists are built with. Empty pieces are
                ' skipped below.
                Dim ArrayDato As String() = Split(sCodigos, ", ")
                Dim cCad As String

                For Each cCad In ArrayDato
                    If cCad.Length > 0 Then

                        ' Each code is normalised before CLng by removing the "PO " prefix and
                        ' every hyphen. For example, "PO 12-34" becomes "1234", which gives order
                        ' 1234; the idpedido of the first returned row then opens frmPedidos.
                        Using dtPedido As DataTable = AppGlobals.Connection.Consultar("SELECT * FROM advpoemcorden WHERE idpedido=" & CLng(cCad.Replace("PO ", String.Empty).Replace("-", String.Empty)), True)

                            AppGlobals.OpenFormByName("frmPedidos", mlIdMov, CLng(dtPedido.Rows(0).Item("idpedido")), piTipoObjeto, 0, 0, 0, dcTipoObjeto.tpoNinguno, Nothing, Nothing, Nothing, Nothing, False, 0, 0, 0)

                        End Using

                    End If
                Next

            ' tpoSerieLotePedimentoFlujoTrabajo shares this branch because, in the loop below, it
            ' is reached only by reinterpreting a negative ColumnaMat Tag.
            Case dcTipoObjeto.tpoSeriesProductoFlujoTrabajo, dcTipoObjeto.tpoSerieLotePedimentoFlujoTrabajo

                ' The COLUMNASOBRE Tag holds the idpedido list gathered from lot rows. When that
                ' list is empty, the ColumnaMat Tag is used as a single code, and if that Tag is
                ' 0, message 3 is shown instead.
                sCodigos = CStr(LinesGrid.SelectedRows(0).Cells("COLUMNASOBRE").Tag)

                If sCodigos Is Nothing Then Exit Sub
                If sCodigos.Length = 0 Then

                    If CLng(LinesGrid.SelectedRows(0).Cells("ColumnaMat").Tag) = 0 Then
                        MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, "", 3, ""), MsgBoxStyle.Information, "Fenleza") : Exit Sub
                    End If

                    sCodigos = CStr(LinesGrid.SelectedRows(0).Cells("ColumnaMat").Tag)
                End If

                ' Inicializar_Grid stores a lot line's operation type as a negative ColumnaMat
                ' Tag. A Tag of -X switches piTipoObjeto to X, which sends the loop to
                ' frmSerieLote.
                If CLng(LinesGrid.SelectedRows(0).Cells("ColumnaMat").Tag) < 0 Then piTipoObjeto = -CLng(LinesGrid.SelectedRows(0).Cells("ColumnaMat").Tag)

                Dim ArrayDato As String() = Split(sCodigos, ", ")
                Dim cCad As String

                For Each cCad In ArrayDato
                    If cCad.Length > 0 Then

                        ' Each code opens one form of the chosen kind. Any other type opens
                        ' nothing.
                        Select Case piTipoObjeto
                            Case dcTipoObjeto.tpoSeriesProductoFlujoTrabajo
                                AppGlobals.OpenFormByName("frmSeries", mlIdMov, CLng(cCad), piTipoObjeto, 0, 0, 0, dcTipoObjeto.tpoNinguno, Nothing, Nothing, Nothing, Nothing, False, 0, 0, 0)

                            Case dcTipoObjeto.tpoSerieLotePedimentoFlujoTrabajo
                                AppGlobals.OpenFormByName("frmSerieLote", mlIdMov, CLng(cCad), piTipoObjeto, 0, 0, 0, dcTipoObjeto.tpoNinguno, Nothing, Nothing, Nothing, Nothing, False, 0, 0, 0)

                        End Select

                    End If
                Next

        End Select

    End Sub

    ''' <summary>
    ''' Callback for the movement form. t = 1 moves the selection up a row, t = 2 moves it down, and
    ''' any other value re-opens the current row. bCancelar starts True and becomes False only after
    ''' the next row has been opened, so an early exit reports a cancel to the caller.
    ''' </summary>
    Private Sub DespuesGuardar(ByVal t As Byte, ByRef bCancelar As Boolean)
        Dim iIndice As Integer

        bCancelar = True

        If LinesGrid.SelectedRows.Count = 0 Then Exit Sub

        iIndice = LinesGrid.SelectedRows(0).Index

        Select Case t
            Case 1
                ' At the top row, index 0 with t = 1 gives -1, so the method returns with
                ' bCancelar still True.
                If iIndice - 1 < 0 Then Exit Sub

                iIndice = iIndice - 1
            Case 2
                ' At the last row, index RowCount - 1 with t = 2 would pass the end, so the method
                ' returns with bCancelar still True.
                If iIndice + 1 > LinesGrid.RowCount - 1 Then Exit Sub
                iIndice = iIndice + 1
        End Select

        ' The old row is deselected first so that only the new row stays selected and EditarFila
        ' finds it as SelectedRows(0).
        LinesGrid.SelectedRows(0).Selected = False
        LinesGrid.Rows(iIndice).Selected = True

        EditarFila(dcTipoObjeto.tpoDesFolLinMovimientos)

        bCancelar = False

    End Sub

    ''' <summary>
    ''' Ignores header clicks (RowIndex -1) and rows whose "Column20" cell is empty. The clicked
    ''' column picks the branch: the piece-quantity column opens series forms, the
    ''' operation-quantity column opens order forms, and any other column opens the movement form.
    ''' </summary>
    Private Sub LinesGrid_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles LinesGrid.CellDoubleClick
        If e.RowIndex < 0 Then Exit Sub

        If LinesGrid.Rows(e.RowIndex).Cells("Column20").Value Is Nothing Then Exit Sub

        Select Case LinesGrid.Columns(e.ColumnIndex).Name

            Case "COLUMNACANTIDADOPERACIONPIEZA"
                Me.EditarFila(dcTipoObjeto.tpoSeriesProductoFlujoTrabajo)

            Case "COLUMNACANTIDADOPERACION"
                Me.EditarFila(dcTipoObjeto.tpoDetallesProductoPedimento)

            Case Else
                Me.EditarFila(dcTipoObjeto.tpoDesFolLinMovimientos)
        End Select

    End Sub

    Private Sub LinesGrid_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles LinesGrid.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                Me.EditarFila(dcTipoObjeto.tpoDesFolLinMovimientos)
                ' Suppressing the key stops the grid's default Enter behaviour of moving to the
                ' next row, so the selection stays on the row being edited.
                e.SuppressKeyPress = True
        End Select
    End Sub

    ''' <summary>
    ''' Acciones a realizar cuando se oculta el control
    ''' </summary>
    Public Sub Clear()

        ' Does nothing if the control was never loaded. Otherwise it drops the flag and the rows,
        ' but keeps the toolbar and the columns, whose own guards prevent duplicates on the next
        ' setup.
        If Not mbInicializado Then Exit Sub

        mbInicializado = False

        LinesGrid.Rows.Clear()

    End Sub

    Public ReadOnly Property ElementoSeleccionado() As Long
        Get
            Return 0
        End Get
    End Property

    Public ReadOnly Property Nombre() As String
        Get
            ' This fixed key is what the language and toolbar helpers use to look up this
            ' control's texts and message numbers.
            Return "Pedidos"
        End Get
    End Property

    ''' <summary>
    ''' Reloads every adtdesfolaux row for miTipomov into the grid. It fills the cells and Tags row
    ''' by row in query order, appends the sum line, and restores the previously selected row index.
    ''' A wait cursor is shown for the whole reload.
    ''' </summary>
    Private Sub Inicializar_Grid()
        Dim drFila As DataRow, iIndice As Integer
        Dim iFila As Integer

        AppGlobals.SetFormCursor(Me.FindForm(), True)

        ' The filter compares IDFOLIOCAB with miTipomov as a quoted string, so only lines of the
        ' current header are shown.
        Using dtMovGrid As DataTable = AppGlobals.Connection.Consultar("SELECT adtdesfolaux.*, HEX(adtdesfolaux.IDDESFOLAUX) FROM adtdesfolaux WHERE adtdesfolaux.IDFOLIOCAB='" & miTipomov & "'", True)

            Me.LinesGrid.SuspendLayout()

            'guarda el renglón seleccionado
            iFila = 0
            ' The selected index is saved before Rows.Clear, so it can be restored once the grid
            ' has been refilled.
            If LinesGrid.SelectedRows.Count > 0 Then
                'guarda el indice seleccionado
                iFila = LinesGrid.SelectedRows(0).Index
            End If

            ' Setting RowCount creates all the rows first, so the loop can fill them by iIndice in
            ' the same order as dtMovGrid.
            LinesGrid.Rows.Clear() : LinesGrid.RowCount = dtMovGrid.Rows.Count
            Dim dCantidadTotal As Decimal = 0, dImporteTotal As Decimal = 0, dPesoTotal As Decimal = 0

            iIndice = 0
            For Each drFila In dtMovGrid.Rows

                With LinesGrid.Rows(iIndice).Cells
                    ' The displayed description goes through LicenseManager.DecodeCipherText, and
                    ' the cell's Tag keeps IDPRODUCTO.
                    .Item("ColumnaprtDes").Value = LicenseManager.DecodeCipherText(CStr(drFila.Item("ColumnaprtDes")))
                    .Item("ColumnaprtDes").Tag = CLng(drFila("IDPRODUCTO"))
                    .Item("COLUMNACANTIDADOPERACION").Value = drFila("CANTIDADOPERACIONP")
                    .Item("ColumnaKilos").Value = drFila("kilosrecibidos")

                    ' The code is shown only when an origin exists and its type is the movement
                    ' type, as prefix plus id; for example "M" and 25 give "M25". The Tag is set
                    ' to 1 in every case.
                    If Not drFila.IsNull("IDORIGEN") Then
                        If CInt(drFila("TIPOORIGEN")) = dcTipoObjeto.tpoDesFolLinMovimientos Then
                            .Item("ColumnaCodigo").Value = CStr(drFila("PREFIJOORIGEN")) & CLng(drFila("IDORIGEN"))
                        End If
                    End If
                    .Item("ColumnaCodigo").Tag = 1

                    ' Reference text is built only for series-type references. A row with a lot id
                    ' later overwrites it below.
                    If Not drFila.IsNull("IDREFERENCIA") AndAlso CInt(drFila("TIPOREFERENCIA")) = dcTipoObjeto.tpoSeriesProductoFlujoTrabajo Then
                        .Item("COLUMNAREFERENCIA").Value = CStr(drFila("PREFIJOREFERENCIA")) & CLng(drFila("IDREFERENCIA"))
                    End If

                    .Item("ColumnaTotalOperacion").Value = drFila("ColumnaTotalOperacion")
                    ' IDOPERACION is kept here. EliminarFila reads this Tag as the id it cancels
                    ' or deletes.
                    .Item("ColumnaTotalOperacion").Tag = CLng(drFila("IDOPERACION"))
                    .Item("COLUMNASOBRE").Value = drFila("Precio")
                    ' The Tag starts empty so the lot loop can append to it. EditarFila treats an
                    ' empty list as "no lot codes".
                    .Item("COLUMNASOBRE").Tag = String.Empty
                    .Item("ColumnaClave").Value = drFila("ColumnaClaveMovimiento")
                    .Item("COLUMNAORDENCOMPRA").Value = drFila("ORDENCOMPRA")
                    ' ORDENESCOMPRA is the ", "-separated list that EditarFila splits to open
                    ' order forms.
                    .Item("COLUMNAORDENCOMPRA").Tag = CStr(drFila("ORDENESCOMPRA"))

                    ' Rows with a lot id rebuild their reference text and code list from the lot
                    ' query, and their ColumnaMat Tag starts at 0. Rows without one store
                    ' COLUMNAPRODUCTOORIGINAL in ColumnaMat instead.
                    If CLng(drFila("COLUMNAIDLOTE")) > 0 Then
                        .Item("COLUMNAREFERENCIA").Value = String.Empty
                        .Item("ColumnaMat").Tag = 0


                        ' Joins active lots with the auxiliary rows of the same lot and orders
                        ' them by IDDESFOLAUX, which fixes the order of the codes and reference
                        ' lines.
                        Using dtCodigo As DataTable = AppGlobals.Connection.Consultar("SELECT * FROM adclotes inner join adtdesfolaux on adclotes.idlote = adtdesfolaux.COLUMNAIDLOTE WHERE adclotes.activo='" & CByte(1) & "' AND adtdesfolaux.COLUMNAIDLOTE='" & CLng(drFila("COLUMNAIDLOTE")) & "' ORDER BY adtdesfolaux.IDDESFOLAUX", True)
                            For Each drCodigo As DataRow In dtCodigo.Rows

                                ' A separator is added only when the list is not empty, giving "7,
                                ' 9" for idpedido 7 then 9. The next lines join reference entries
                                ' with line breaks, each entry being quantity and key with no
                                ' space between them, so 5 and "KG" give "5KG".
                                If CStr(.Item("COLUMNASOBRE").Tag).Length > 0 Then .Item("COLUMNASOBRE").Tag = CStr(.Item("COLUMNASOBRE").Tag) & ", "
                                .Item("COLUMNASOBRE").Tag = CStr(.Item("COLUMNASOBRE").Tag) & CStr(drCodigo("idpedido"))

                                If CStr(.Item("COLUMNAREFERENCIA").Value).Length > 0 Then .Item("COLUMNAREFERENCIA").Value = CStr(.Item("COLUMNAREFERENCIA").Value) & vbCrLf
                                .Item("COLUMNAREFERENCIA").Value = CStr(.Item("COLUMNAREFERENCIA").Value) & CStr(drCodigo("Cantidadoperacion")) & CStr(drCodigo("claveoperacion"))

                                ' When a joined row has the series-lot type, the cell shows the
                                ' line quantity instead of the price, and ColumnaMat gets the
                                ' negated type that EditarFila turns back into a frmSerieLote
                                ' call.
                                If CInt(drCodigo("OperacionMateriales")) = dcTipoObjeto.tpoSerieLotePedimentoFlujoTrabajo Then
                                    .Item("COLUMNASOBRE").Value = drFila("CANTIDADOPERACIONP")
                                    .Item("ColumnaMat").Tag = -CLng(drCodigo("OperacionMateriales"))
                                End If

                            Next
                        End Using

                    Else

                        .Item("ColumnaMat").Tag = CLng(drFila("COLUMNAPRODUCTOORIGINAL"))
                    End If

                End With

                'asigna el identificador único en el renglón del grid
                LinesGrid.Rows.Item(iIndice).Tag = CLng(drFila.Item("IDDESFOLAUX"))
                iIndice += 1
            Next

            ' The sum line is appended after the data rows, and ProcesarColumnaSuma is given the
            ' last row index, RowCount - 1, together with the four numeric columns to total.
            AppGlobals.Functions.AgregarLineaSuma(LinesGrid, "Columna1", mc_PRVP.DecimalImportesVenta)
            Dim sColumnas As String() = New String() {"COLUMNACANTID0", "COLUMNACANTIDADOPERACIONPIEZA", "COLUMNACANTIDADOPERACION", "ColumnaPrecio"}
            AppGlobals.Functions.ProcesarColumnaSuma(LinesGrid, sColumnas, LinesGrid.RowCount - 1, "ColumnaIconos", 0, Nothing)

            LinesGrid.ResumeLayout()

            'Establece la posición seleccionada del item anterior

            If iFila > 0 Then
                ' The saved index is clamped when the reload returns fewer rows; for example, a
                ' saved index of 8 with 5 rows becomes 4. A saved index of 0 is not reselected,
                ' because of the iFila > 0 test above.
                If iFila > LinesGrid.Rows.Count - 1 Then iFila = LinesGrid.Rows.Count - 1
                If LinesGrid.Rows.Count > 0 Then
                    LinesGrid.Rows(iFila).Selected = True
                    ' Setting CurrentCell also moves the grid's current position to the restored
                    ' row, not only its highlight.
                    LinesGrid.CurrentCell = LinesGrid.Rows(iFila).Cells(0)
                End If
            End If
        End Using

        AppGlobals.SetFormCursor(Me.FindForm(), False)

    End Sub


    ''' <summary>
    ''' Elimina la fila seleccionada
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub EliminarFila()
        ' Takes the operation id from the ColumnaTotalOperacion Tag. If the line is closed or
        ' processed it deletes directly without asking; otherwise it asks for confirmation and
        ' then cancels. Each direct path exits before the trackers are disposed at the end.
        Dim drDato As DataRow, drOrigen As DataRow

        If LinesGrid.SelectedRows.Count = 0 Then Exit Sub

        Dim lId As Long = CLng(LinesGrid.SelectedRows(0).Cells("ColumnaTotalOperacion").Tag)

        If lId = 0 Then Exit Sub

        Using dtDatos As DataTable = AppGlobals.Connection.Consultar("SELECT * FROM adtoperaciones WHERE IDOPERACION=" & lId, True)

            ' When the operation no longer exists the grid is stale, so it is only reloaded.
            If dtDatos.Rows.Count = 0 Then
                Me.Inicializar_Grid()
                Exit Sub
            End If

            drDato = dtDatos.Rows(0)

            ' The checks run in this order: a closed auxiliary line takes the lot path, then a
            ' closed original product takes the auxiliary path. Both delete without confirmation.
            If CLng(drDato("IDDESFOLAUX")) > 0 AndAlso CByte(drDato("CERRADODESFOLAUX")) = 1 Then
                Me.EliminarRenglon(lId, True, True)
                Exit Sub
            End If

            If CLng(drDato("COLUMNAPRODUCTOORIGINAL")) > 0 AndAlso CByte(drDato("CERRADOORIGINAL")) = 1 Then
                Me.EliminarRenglon(lId, False, True)
                Exit Sub
            End If

            If CLng(drDato("IDDESFOLAUX")) > 0 Then

                ' Finds the entry row of the same IDFOLIOCAB paired with the exit row whose
                ' IDDESFOLAUX is this operation's. The three OperacionMateriales values are
                ' matched literally on both sides.
                Using dtOrigen As DataTable = AppGlobals.Connection.Consultar("SELECT e.OperacionMateriales AS OPERACIONENTRADA, e.PROCESADO AS PROCESADOENTRADA, s.OperacionMateriales AS OPERACIONSALIDA, s.PROCESADO AS PROCESADOSALIDA FROM adtdesfolaux e LEFT JOIN adtdesfolaux s ON s.OperacionMateriales IN (" & 204 & "," & 210 & "," & 214 & ") AND s.IDFOLIOCAB=" & CLng(drDato("IDFOLIOCAB")) & " WHERE e.OperacionMateriales IN (" & 204 & "," & 210 & "," & 214 & ") AND e.IDFOLIOCAB=" & CLng(drDato("IDFOLIOCAB")) & " AND s.IDDESFOLAUX=" & CLng(drDato("IDDESFOLAUX")) & " LIMIT 1", True)
                    If dtOrigen.Rows.Count > 0 Then
                        drOrigen = dtOrigen.Rows(0)

                        ' If either the entry side or the exit side is a series-lot operation with
                        ' PROCESADO above 0, the line is deleted directly on the lot path.
                        If Not drOrigen.IsNull("OPERACIONENTRADA") AndAlso CInt(drOrigen("OPERACIONENTRADA")) = dcTipoObjeto.tpoSerieLotePedimentoFlujoTrabajo AndAlso CByte(drOrigen("PROCESADOENTRADA")) > 0 Then
                            Me.EliminarRenglon(lId, True, True)
                            Exit Sub
                        End If

                        If Not drOrigen.IsNull("OPERACIONSALIDA") AndAlso CInt(drOrigen("OPERACIONSALIDA")) = dcTipoObjeto.tpoSerieLotePedimentoFlujoTrabajo AndAlso CByte(drOrigen("PROCESADOSALIDA")) > 0 Then
                            Me.EliminarRenglon(lId, True, True)
                            Exit Sub
                        End If
                    End If
                End Using

            ElseIf CLng(drDato("COLUMNAPRODUCTOORIGINAL")) > 0 Then

                ' For an original-product line, only that product's own auxiliary row is checked
                ' for the series-lot type and its processed state.
                Using dtOrigen As DataTable = AppGlobals.Connection.Consultar("SELECT s.OperacionMateriales AS OPERACIONENTRADA, s.PROCESADO AS PROCESADOENTRADA FROM adtdesfolaux s WHERE s.OperacionMateriales IN (" & 204 & "," & 210 & "," & 214 & ") AND s.IDFOLIOCAB=" & CLng(drDato("IDFOLIOCAB")) & " AND s.IDDESFOLAUX=" & CLng(drDato("COLUMNAPRODUCTOORIGINAL")) & " ORDER BY s.IDDESFOLAUX LIMIT 1", True)
                    If dtOrigen.Rows.Count > 0 Then
                        drOrigen = dtOrigen.Rows(0)

                        If Not drOrigen.IsNull("OPERACIONENTRADA") AndAlso CInt(drOrigen("OPERACIONENTRADA")) = dcTipoObjeto.tpoSerieLotePedimentoFlujoTrabajo AndAlso CByte(drOrigen("PROCESADOENTRADA")) > 0 Then
                            Me.EliminarRenglon(lId, False, True)
                            Exit Sub
                        End If
                    End If
                End Using

            End If

        End Using

        ' This prompt is reached only when none of the checks above returned. DefaultButton2 makes
        ' No the default choice, and No leaves the data untouched.
        AppGlobals.LastMsgBoxResult = MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, "", 4, ""), MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2, "Fenleza")
        If AppGlobals.LastMsgBoxResult = MsgBoxResult.No Then Exit Sub

        ' COLUMNASOBRE holds the line quantity only for series-lot lines (otherwise it holds
        ' Precio). A positive value takes the auxiliary path, and zero or less takes the lot path;
        ' both only mark the operation as cancelled.
        If CDec(LinesGrid.SelectedRows(0).Cells("COLUMNASOBRE").Value) > 0 Then
            Me.EliminarRenglon(lId, False, False)
        Else
            Me.EliminarRenglon(lId, True, False)
        End If

        AppGlobals.DisposeTrackersNamed("ActualizarInventarios")
    End Sub


    ''' <summary>
    ''' bEsLote chooses whether lId is looked up in adclotes or in adtdesfolaux, and bDirecto
    ''' chooses between DELETE and setting CANCELADO = 1. Both branches run the same steps inside
    ''' one autocommit-off block, and the grid is reloaded at the end.
    ''' </summary>
    Private Sub EliminarRenglon(ByVal lId As Long, ByVal bEsLote As Boolean, ByVal bDirecto As Boolean)
        Dim drLinea As DataRow, drExistencia As DataRow
        Dim colSeries As Collection

        AppGlobals.SetFormCursor(Me.FindForm(), True)

        If bEsLote Then

            Using dtLinea As DataTable = AppGlobals.Connection.Consultar("SELECT * FROM adclotes WHERE idlote=" & lId, True)

                ' If the line is missing, the grid is only reloaded and nothing is written.
                If dtLinea.Rows.Count = 0 Then
                    Me.Inicializar_Grid()
                    Exit Sub
                End If

                drLinea = dtLinea.Rows(0)

                ' With MySQL autocommit off, the statements that follow stay uncommitted until it
                ' is switched back to 1, which commits them together.
                AppGlobals.Connection.Ejecutar("SET AUTOCOMMIT=0", False)

                ' Stock is returned only when the line handles series, lots or customs entries.
                If CByte(drLinea("MANEJASERIE")) = 1 Or CByte(drLinea("MANEJALOTE")) = 1 Or CByte(drLinea("MANEJAPEDIMENTO")) = 1 Then

                    colSeries = AppGlobals.Connection.CargarSerieLotePedimento(CLng(drLinea("IDMOVIMIENTO")))

                    For Each cSerie As celSerieLotePedimento In colSeries
                        ' The table name passed here is the one Guardar saves after the row is
                        ' edited.
                        Using dtExistencia As DataTable = AppGlobals.Connection.Consultar("SELECT * FROM adtexistencias WHERE IDMOVIMIENTOENTRADA=" & cSerie.IndiceMovimientoEntrada, "adtexistencias", True, True)
                            If dtExistencia.Rows.Count > 0 Then
                                drExistencia = dtExistencia.Rows(0)
                                ' Returns this entry's quantity to stock, rounded to 6 decimals
                                ' and floored at zero. For example, 10.5 - 3.25 gives 7.25, while
                                ' 2 - 5 gives -3, which becomes 0.
                                drExistencia("CANTIDADUTILIZADA") = Decimal.Round(CDec(drExistencia("CANTIDADUTILIZADA")) - cSerie.Cantidad, 6)
                                If CDec(drExistencia("CANTIDADUTILIZADA")) < 0 Then drExistencia("CANTIDADUTILIZADA") = Decimal.Zero
                                drExistencia = Nothing
                            End If
                            AppGlobals.Connection.Guardar("adtexistencias", True)
                        End Using
                    Next

                    AppGlobals.Connection.DescargarSerieLotePedimento(colSeries)
                End If

                If Not bDirecto Then
                    ' Without bDirecto the operation is kept and only marked as cancelled; with
                    ' bDirecto it is deleted.
                    AppGlobals.Connection.Ejecutar("UPDATE adtoperaciones SET CANCELADO=1 WHERE IDOPERACION='" & lId & "' LIMIT 1", False)
                Else
                    AppGlobals.Connection.Ejecutar("DELETE FROM adtoperaciones WHERE IDOPERACION='" & lId & "' LIMIT 1", False)
                End If

                ' Removes the movement's series/lot rows and marks the movement unprocessed, so it
                ' can be processed again.
                AppGlobals.Connection.Ejecutar("DELETE FROM adtserieslotes WHERE IDMOVIMIENTO=" & CLng(drLinea("IDMOVIMIENTO")), False)
                AppGlobals.Connection.Ejecutar("UPDATE adtmovimientos SET PROCESADO=0 WHERE IDMOVIMIENTO='" & CLng(drLinea("IDMOVIMIENTO")) & "' LIMIT 1", False)
                AppGlobals.Connection.Ejecutar("SET AUTOCOMMIT=1", False)

            End Using

        Else

            ' Same steps as the lot branch, but the line is looked up in adtdesfolaux by
            ' IDDESFOLAUX.
            Using dtLinea As DataTable = AppGlobals.Connection.Consultar("SELECT * FROM adtdesfolaux WHERE IDDESFOLAUX=" & lId, True)

                If dtLinea.Rows.Count = 0 Then
                    Me.Inicializar_Grid()
                    Exit Sub
                End If

                drLinea = dtLinea.Rows(0)

                AppGlobals.Connection.Ejecutar("SET AUTOCOMMIT=0", False)

                If CByte(drLinea("MANEJASERIE")) = 1 Or CByte(drLinea("MANEJALOTE")) = 1 Or CByte(drLinea("MANEJAPEDIMENTO")) = 1 Then

                    colSeries = AppGlobals.Connection.CargarSerieLotePedimento(CLng(drLinea("IDMOVIMIENTO")))

                    For Each cSerie As celSerieLotePedimento In colSeries
                        Using dtExistencia As DataTable = AppGlobals.Connection.Consultar("SELECT * FROM adtexistencias WHERE IDMOVIMIENTOENTRADA=" & cSerie.IndiceMovimientoEntrada, "adtexistencias", True, True)
                            If dtExistencia.Rows.Count > 0 Then
                                drExistencia = dtExistencia.Rows(0)
                                drExistencia("CANTIDADUTILIZADA") = Decimal.Round(CDec(drExistencia("CANTIDADUTILIZADA")) - cSerie.Cantidad, 6)
                                If CDec(drExistencia("CANTIDADUTILIZADA")) < 0 Then drExistencia("CANTIDADUTILIZADA") = Decimal.Zero
                                drExistencia = Nothing
                            End If
                            AppGlobals.Connection.Guardar("adtexistencias", True)
                        End Using
                    Next

                    AppGlobals.Connection.DescargarSerieLotePedimento(colSeries)
                End If

                If Not bDirecto Then
                    AppGlobals.Connection.Ejecutar("UPDATE adtoperaciones SET CANCELADO=1 WHERE IDOPERACION='" & lId & "' LIMIT 1", False)
                Else
                    AppGlobals.Connection.Ejecutar("DELETE FROM adtoperaciones WHERE IDOPERACION='" & lId & "' LIMIT 1", False)
                End If

                AppGlobals.Connection.Ejecutar("DELETE FROM adtserieslotes WHERE IDMOVIMIENTO=" & CLng(drLinea("IDMOVIMIENTO")), False)
                AppGlobals.Connection.Ejecutar("UPDATE adtmovimientos SET PROCESADO=0 WHERE IDMOVIMIENTO='" & CLng(drLinea("IDMOVIMIENTO")) & "' LIMIT 1", False)
                AppGlobals.Connection.Ejecutar("SET AUTOCOMMIT=1", False)

            End Using

        End If

        ' Reloads after the commit, so the grid shows the cancelled or deleted line's new state.
        Me.Inicializar_Grid()

        AppGlobals.SetFormCursor(Me.FindForm(), False)
    End Sub

    Public Sub FocusGrid()
        AppGlobals.Functions.DarFoco(LinesGrid, False)
    End Sub

    ''' <summary>
    ''' Reabastece el pedido
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ReabastecerPedido()

        ' The empty-string test runs first because CDec on "" throws, and CStr of an empty cell
        ' gives "". Lines with a zero total are ignored.
        If LinesGrid.SelectedRows.Count = 0 Then Exit Sub
        If CStr(LinesGrid.SelectedRows(0).Cells("ColumnaTotalOperacion").Value) = "" Then Exit Sub
        If CDec(LinesGrid.SelectedRows(0).Cells("ColumnaTotalOperacion").Value) = 0 Then Exit Sub

        ' The row Tag (IDDESFOLAUX) is used as lId, and the query below matches it against
        ' COLUMNAIDLOTE.
        Dim lId As Long = CLng(LinesGrid.SelectedRows(0).Tag) : If lId = 0 Then Exit Sub

        AppGlobals.LastMsgBoxResult = MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, "", 7, ""), MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2, "Fenleza")
        If AppGlobals.LastMsgBoxResult = MsgBoxResult.No Then Exit Sub

        AppGlobals.SetFormCursor(Me.FindForm(), True)
        Dim cFlujo As DrataLor.clsLineaFlujoTrabajo

        ' Joins to the folio table to get the folio number that the flow line is built from. If
        ' nothing matches, the cursor is restored and nothing changes.
        Using dtFolio As DataTable = AppGlobals.Connection.Consultar("SELECT * FROM adtdesfolaux INNER JOIN adcopefol ON adcopefol.idfolio = adtdesfolaux.IDFOLIOCompleto WHERE adtdesfolaux.COLUMNAIDLOTE=" & lId, True)

            If dtFolio.Rows.Count = 0 Then
                AppGlobals.SetFormCursor(Me.FindForm(), False)
                Exit Sub
            End If

            cFlujo = New DrataLor.clsLineaFlujoTrabajo(CLng(dtFolio.Rows(0).Item("folio")), lId, dcTipoObjeto.tpoDesFolLinMovimientos, AppGlobals.Connection)
            'Al reabastecer el pedido por su cantidad pedida, eliminar cualquier monto de orden de tipología

            If Not cFlujo.SinProceso Then

                ' Only when the flow line is not SinProceso: inside one autocommit-off block it
                ' fills the order and recomputes availability for lId, then commits and resets the
                ' main session.
                AppGlobals.Connection.Ejecutar("SET AUTOCOMMIT=0", False)
                cFlujo.SurtirPedido(True)

                'incluyendo en el flujo de trabajo de los pedidos, esto es para recalcular disponibles
                AppGlobals.Connection.ProcesarFlujoTrabajoPedidosPorExistencia(New Long() {lId})

                AppGlobals.Connection.Ejecutar("SET AUTOCOMMIT=1", False)
                AppGlobals.ResetMainSession()

            End If

            ' The flow line is disposed whether or not it was processed.
            cFlujo.Dispose() : cFlujo = Nothing
        End Using

        ' The grid is refreshed and the inventory trackers are disposed even when SinProceso
        ' skipped the update.
        Me.Inicializar_Grid()

        AppGlobals.SetFormCursor(Me.FindForm(), False)
        AppGlobals.DisposeTrackersNamed("ActualizarInventarios")
    End Sub

End Class
