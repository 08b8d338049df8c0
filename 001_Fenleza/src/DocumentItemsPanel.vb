''' <summary>
''' A grid control that lists the items linked to a person, sales document or product, with a
''' toolbar to add, open and delete them. SetContext must be called first: it stores the identifiers
''' and reads the document state. On the first call it also builds the columns and toolbar, then
''' fills the grid. consultar_lista creates only empty rows and stores each record ID in the first
''' cell's Tag. A timer then runs consultar_info_adicional, which fills in the rows currently on
''' screen and moves each ID from the cell Tag to the row Tag to mark the row as loaded. Detail
''' windows opened through OpenFormByName call back into mostrar_detalle_iu_cerrado and mover, which
''' insert new rows or step the selection.
''' </summary>
Public NotInheritable Class DocumentItemsPanel
    Private _tipoObjeto As DrataLor.Estructuras.dcTipoObjeto    ' Tipo de objeto a Consultar
    ''' <summary>
    ''' Set to True once the columns and toolbar have been built in SetContext; ResetLoaded clears
    ''' it so the next SetContext takes the first-load path again.
    ''' </summary>
    Private _cargado As Boolean = False
    Private _objetoID As Long      ' ObjetoID
    Private _empresa As DrataLor.Estructuras.celEmpresa
    Private _objetoRelacionID As Long      ' ObjetoRelacionID
    Private _lineaFlujoTrabajo As DrataLor.clsLineaFlujoTrabajo

    Private _usuarioID As Long
    ''' <summary>
    ''' Set in SetContext, and NO_DEF when there is no user ID. cargar_columnas reads it to hide add
    ''' and delete for closed sales documents, so only its value at the time the toolbar is built
    ''' counts.
    ''' </summary>
    Private _estadoDocumento As DrataLor.Estructuras.dcEstadoDocumento
    Private _objetoAuxID As Long
    Private _tipoFiltro As DrataLor.Estructuras.grTipoFiltro

    Sub New()
        ' User painting with double buffering draws the control off screen first, which avoids
        ' flicker while the grid repaints.
        SetStyle(ControlStyles.AllPaintingInWmPaint Or _
                    ControlStyles.UserPaint Or _
                    ControlStyles.DoubleBuffer, True)
        UpdateStyles()

        InitializeComponent()

    End Sub

    ''' <summary>
    ''' May be called many times: every call requeries the list, but only the first call (or the
    ''' first after ResetLoaded) loads the language options, builds the columns and toolbar and
    ''' registers the tracker.
    ''' </summary>
    Public Sub SetContext(objetoID As Long, objetoRelacionID As Long, usuarioID As Long, tipoObjeto As DrataLor.Estructuras.dcTipoObjeto, objetoAuxID As Long)
        _tipoObjeto = tipoObjeto
        _objetoRelacionID = objetoRelacionID
        _objetoID = objetoID
        _usuarioID = usuarioID
        _objetoAuxID = objetoAuxID

        If _usuarioID > 0 Then
            ' The lookup is expected to return at least one row; Rows(0) throws on an empty table.
            Using dtDatos As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943664958) & _usuarioID, True)
                Dim drDatos As DataRow = dtDatos.Rows(0)
                _estadoDocumento = CType(drDatos(StringDecoder.GetString(-943703114)), DrataLor.Estructuras.dcEstadoDocumento)
                drDatos = Nothing
            End Using
        Else
            _estadoDocumento = DrataLor.Estructuras.dcEstadoDocumento.NO_DEF
        End If

        ' Order matters here: cargar_columnas reads _tipoObjeto and _estadoDocumento, which are
        ' assigned above. The columns must also exist before consultar_lista, because
        ' consultar_info_adicional later addresses cells by column name.
        If Not _cargado Then
            AppGlobals.Languages.CargarOpcionesVentana(Me, DrataLor.Estructuras.tpIU.Busqueda, Me.Nombre, False, True, Nothing, True, Nothing)
            cargar_columnas()
            _cargado = True

            consultar_lista()
            AppGlobals.RegisterControlTracker(Me, StringDecoder.GetString(-943621091))
        Else
            consultar_lista()
        End If
    End Sub

    Private Sub cargar_columnas()
        ' Columns are rebuilt only when the grid holds exactly one column, so once the five
        ' columns exist, later calls leave them untouched.
        If dgElementos.ColumnCount = 1 Then
            dgElementos.Columns.Clear()
            dgElementos.SuspendLayout()

            AppGlobals.AddGridColumn(Me.Nombre, dgElementos, StringDecoder.GetString(-943692385), 1, 150, DataGridViewContentAlignment.BottomLeft, DrataLor.Estructuras.tvTipoCampo.Texto, 0, String.Empty)

            AppGlobals.AddGridColumn(Me.Nombre, dgElementos, StringDecoder.GetString(-943692113), 2, 200, DataGridViewContentAlignment.BottomLeft, DrataLor.Estructuras.tvTipoCampo.Texto, 0, String.Empty)

            AppGlobals.AddGridColumn(Me.Nombre, dgElementos, StringDecoder.GetString(-943475049), 3, 100, DataGridViewContentAlignment.BottomCenter, DrataLor.Estructuras.tvTipoCampo.Fecha, 0, String.Empty)

            AppGlobals.AddGridColumn(Me.Nombre, dgElementos, StringDecoder.GetString(-943475015), 4, 100, DataGridViewContentAlignment.BottomCenter, DrataLor.Estructuras.tvTipoCampo.Fecha, 0, String.Empty)

            AppGlobals.AddGridColumn(Me.Nombre, dgElementos, StringDecoder.GetString(-943692423), 5, 100, DataGridViewContentAlignment.BottomCenter, DrataLor.Estructuras.tvTipoCampo.Texto, 0, String.Empty)

            dgElementos.ResumeLayout()
            dgElementos.Refresh()
        End If

        ' The toolbar is filled only while it is empty, so later SetContext calls with another
        ' type or state do not change the buttons.
        If tsLista.Items.Count = 0 Then
            AppGlobals.AddToolStripSeparator(tsLista, StringDecoder.GetString(-943682002), String.Empty)

            ' PERSONA gets add and delete only with the matching permission. DOC_VENTA gets the
            ' same, but add and delete are also dropped when the document is CERRADO, and the
            ' second column is hidden. PRODUCTO gets only the open button, and every other type
            ' gets just the separator.
            Select Case _tipoObjeto
                Case DrataLor.Estructuras.dcTipoObjeto.PERSONA
                    If LicenseManager.HasPermission(StringDecoder.GetString(-943474994), _objetoID) Then AppGlobals.AddToolStripButton(String.Empty, tsLista, StringDecoder.GetString(-943642693), 1, StringDecoder.GetString(-943642693), String.Empty, 0, AddressOf tsLista_ItemClick, String.Empty, 1)
                    AppGlobals.AddToolStripButton(String.Empty, tsLista, StringDecoder.GetString(-943684645), 2, StringDecoder.GetString(-943682526), String.Empty, 0, AddressOf tsLista_ItemClick, String.Empty, 1)
                    If _tipoObjeto = DrataLor.Estructuras.dcTipoObjeto.NO_DEF Then AppGlobals.AddToolStripButton(String.Empty, tsLista, StringDecoder.GetString(-943663910), 14, StringDecoder.GetString(-943663214), String.Empty, 0, AddressOf tsLista_ItemClick, String.Empty, 1)
                    If LicenseManager.HasPermission(StringDecoder.GetString(-943474964), _objetoID) Then AppGlobals.AddToolStripButton(String.Empty, tsLista, StringDecoder.GetString(-943684690), 3, StringDecoder.GetString(-943684690), String.Empty, 0, AddressOf tsLista_ItemClick, String.Empty, 1)
                Case DrataLor.Estructuras.dcTipoObjeto.DOC_VENTA
                    If _estadoDocumento <> DrataLor.Estructuras.dcEstadoDocumento.CERRADO AndAlso LicenseManager.HasPermission(StringDecoder.GetString(-943474994), _objetoID) Then AppGlobals.AddToolStripButton(String.Empty, tsLista, StringDecoder.GetString(-943642693), 8, StringDecoder.GetString(-943642693), String.Empty, 0, AddressOf tsLista_ItemClick, String.Empty, 1)
                    AppGlobals.AddToolStripButton(String.Empty, tsLista, StringDecoder.GetString(-943684645), 2, StringDecoder.GetString(-943682526), String.Empty, 0, AddressOf tsLista_ItemClick, String.Empty, 1)
                    If _estadoDocumento <> DrataLor.Estructuras.dcEstadoDocumento.CERRADO AndAlso LicenseManager.HasPermission(StringDecoder.GetString(-943474964), _objetoID) Then AppGlobals.AddToolStripButton(String.Empty, tsLista, StringDecoder.GetString(-943684690), 3, StringDecoder.GetString(-943684690), String.Empty, 0, AddressOf tsLista_ItemClick, String.Empty, 1)
                    ' The column is found by name, so this name must match the one passed to
                    ' AddGridColumn above.
                    dgElementos.Columns(StringDecoder.GetString(-943692113)).Visible = False
                Case DrataLor.Estructuras.dcTipoObjeto.PRODUCTO
                    AppGlobals.AddToolStripButton(String.Empty, tsLista, StringDecoder.GetString(-943684645), 2, StringDecoder.GetString(-943682526), String.Empty, 0, AddressOf tsLista_ItemClick, String.Empty, 1)
            End Select
        End If
    End Sub

    Private Sub tsLista_ItemClick(sender As Object, e As System.EventArgs)
        ' Buttons are told apart by Name, which must equal the name given when the button was
        ' created in cargar_columnas or by another caller.
        Select Case CType(sender, ToolStripItem).Name
            Case StringDecoder.GetString(-943642693)
                mostrar_detalle(True)
            Case StringDecoder.GetString(-943684645)
                mostrar_detalle(False)
            Case StringDecoder.GetString(-943481311)
                consultar_lista()
            Case StringDecoder.GetString(-943684690)
                eliminar_objeto()
            Case StringDecoder.GetString(-943663910)
                mostrar_objetos_archivados()
        End Select
    End Sub

    Private Sub dgElementos_CellDoubleClick(sender As Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgElementos.CellDoubleClick
        ' A RowIndex of -1 is the column header; double-clicking there opens nothing.
        If e.RowIndex >= 0 Then
            mostrar_detalle(False)
        End If
    End Sub

    Private Sub dgElementos_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles dgElementos.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                mostrar_detalle(False)
                ' Suppressing the key stops the grid from moving the selection down a row on
                ' Enter, so the row that opens stays selected.
                e.SuppressKeyPress = True
        End Select
    End Sub

    ''' <summary>
    ''' With esNuevo True the detail form opens with registro 0, for a new record. Otherwise it
    ''' opens with the selected row's ID, and nothing happens when no row is selected.
    ''' </summary>
    Private Sub mostrar_detalle(esNuevo As Boolean, Optional objetoID As DrataLor.Estructuras.dcTipoObjeto = Nothing)
        Dim registroID As Long

        If Not esNuevo Then
            ' Revisamos que haya un elemento seleccionado
            registroID = AppGlobals.Functions.ItemID(dgElementos)

            ' A zero ID is treated as no selection.
            If registroID = 0 Then Exit Sub
        Else
            registroID = 0
        End If

        If _tipoObjeto = DrataLor.Estructuras.dcTipoObjeto.DOC_VENTA Then
            Using dtDatos As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943476465) & _usuarioID, True)
                ' An empty result lets the form open; only a first row whose value is 0 shows the
                ' information message and blocks it.
                If dtDatos.Rows.Count > 0 AndAlso CType(dtDatos.Rows(0)(StringDecoder.GetString(-943700673)), Long) = 0 Then
                    MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Nombre, StringDecoder.GetString(-943717423), DrataLor.Estructuras.tiTipoMensaje.Informacion, String.Empty), MsgBoxStyle.Information, StringDecoder.GetString(-943712925))
                    Exit Sub
                End If
            End Using
        End If

        ' The two callbacks tie the detail window to this grid: mostrar_detalle_iu_cerrado runs
        ' when it closes, and mover runs when it asks for the previous or next row.
        AppGlobals.OpenFormByName(StringDecoder.GetString(-943574408), _objetoID, registroID, _objetoRelacionID, _usuarioID, 0, 0, _tipoObjeto, Nothing, Nothing, AddressOf mostrar_detalle_iu_cerrado, AddressOf mover, False, 0, 0, 0)
    End Sub

    ' Al cerrar la ventana de Detalle
    Private Sub mostrar_detalle_iu_cerrado(ByVal objetoIndice As Long, ByVal registroModificado As Boolean)
        ' The grid changes only when the detail window reports a modification; the returned index
        ' then becomes a new top row through InsertAndShowRow.
        If Not registroModificado Then Exit Sub

        ' Actualizamos la informacion
        InsertAndShowRow(objetoIndice)
    End Sub

    ''' <summary>
    ''' Does nothing unless loaded. Otherwise it clears the rows and the flag, so the next
    ''' SetContext repeats RegisterControlTracker, while cargar_columnas skips the columns and
    ''' toolbar that already exist.
    ''' </summary>
    Public Sub ResetLoaded()
        If Not _cargado Then Exit Sub
        _cargado = False

        dgElementos.Rows.Clear()
    End Sub
    ''' <summary>
    ''' Uses the same ItemID lookup as the toolbar actions, so 0 means no selected item.
    ''' </summary>
    Public ReadOnly Property ElementoSeleccionado As Long
        Get
            Return AppGlobals.Functions.ItemID(dgElementos)
        End Get
    End Property

    ''' <summary>
    ''' Used as the key for language options, column registration and messages, so it must stay
    ''' stable for those lookups.
    ''' </summary>
    Public ReadOnly Property Nombre As String
        Get
            Return StringDecoder.GetString(-943476444)
        End Get
    End Property

    ''' <summary>
    ''' Builds the query by type: DOC_VENTA uses object, relation and user IDs; PRODUCTO uses only
    ''' _objetoAuxID; every other type uses object and relation IDs.
    ''' </summary>
    Private Sub consultar_lista()
        Dim dtConsulta As DataTable
        Dim strConsulta As String = String.Empty

        Select Case _tipoObjeto
            Case DrataLor.Estructuras.dcTipoObjeto.DOC_VENTA
                strConsulta = StringDecoder.GetString(-943476414) & _objetoID & StringDecoder.GetString(-943703643) & _objetoRelacionID & StringDecoder.GetString(-943476351) & _usuarioID & StringDecoder.GetString(-943476331)
            Case DrataLor.Estructuras.dcTipoObjeto.PRODUCTO
                strConsulta = StringDecoder.GetString(-943476279) & _objetoAuxID
            Case Else
                strConsulta = StringDecoder.GetString(-943476414) & _objetoID & StringDecoder.GetString(-943703643) & _objetoRelacionID & StringDecoder.GetString(-943476664)
        End Select

        dgElementos.Rows.Clear()
        AppGlobals.SetFormCursor(FindForm, True)
        Try
            dtConsulta = AppGlobals.Connection.Consultar(strConsulta, True)
            ' Setting RowCount creates all rows at once with empty cells; only IDs are stored now,
            ' and the text is filled later, and only for rows on screen.
            dgElementos.RowCount = dtConsulta.Rows.Count
            ' IDs are written bottom-up, so the first table row lands in the last grid row; for
            ' IDs 10, 20 and 30 the grid rows 0 to 2 get 30, 20 and 10.
            Dim i As Integer = dtConsulta.Rows.Count - 1

            For Each drNuevo As DataRow In dtConsulta.Rows
                ' A positive ID in this Tag means the row has not been loaded yet;
                ' consultar_info_adicional relies on that.
                dgElementos.Rows(i).Cells(0).Tag = CType(drNuevo(StringDecoder.GetString(-943717056)), Long)
                i -= 1
            Next
        Finally
            ' If Consultar throws, dtConsulta is still Nothing and is skipped here, and the cursor
            ' is restored either way.
            If Not dtConsulta Is Nothing Then dtConsulta.Dispose()
            AppGlobals.SetFormCursor(FindForm, False)
        End Try

        ' Detail loading is deferred to the timer tick rather than done here.
        tmProceso.Start()

        dgElementos.ResumeLayout()
        AppGlobals.Functions.LimpiarMemoria()
    End Sub

    Private Sub tmProceso_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tmProceso.Tick
        ' While the application is flagged as stopped the timer keeps running, so the load is
        ' retried on each tick and the timer stops only when loading proceeds.
        If AppGlobals.Connection.GeneralAplicacionDetenida Then Exit Sub
        tmProceso.Stop()
        consultar_info_adicional()
    End Sub

    ''' <summary>
    ''' Each scroll restarts the timer, so details load once scrolling pauses and cover the rows
    ''' that have just come into view.
    ''' </summary>
    Private Sub dgElementos_Scroll(sender As Object, e As System.Windows.Forms.ScrollEventArgs) Handles dgElementos.Scroll
        tmProceso.Stop()
        tmProceso.Start()
    End Sub

    Private Sub consultar_info_adicional()
        If dgElementos.RowCount = 0 Then Exit Sub
        Dim dcIndividual As DataGridViewCellCollection
        Dim i As Integer
        Dim drIndividual As DataRow
        Dim strListaIDs As String = StringDecoder.GetString(-943619432)

        ' Only the displayed range is visited, including a partly visible last row, since
        ' DisplayedRowCount is given True.
        For i = dgElementos.FirstDisplayedScrollingRowIndex To dgElementos.FirstDisplayedScrollingRowIndex + dgElementos.DisplayedRowCount(True) - 1
            ' Only rows still waiting to load take part, and their ID is copied to the row Tag so
            ' the query result can be matched to the row and RestoreRowTags can bring it back.
            If CType(dgElementos.Rows(i).Cells(0).Tag, Long) > 0 Then
                strListaIDs &= StringDecoder.GetString(-943717017) & CType(dgElementos.Rows(i).Cells(0).Tag, Long)
                dgElementos.Rows(i).Tag = CType(dgElementos.Rows(i).Cells(0).Tag, Long)
            End If
        Next

        strListaIDs = strListaIDs.Replace(StringDecoder.GetString(-943619339), StringDecoder.GetString(-943615553)) & StringDecoder.GetString(-943695351)

        ' When the finished list equals this fixed text, no query is sent.
        If strListaIDs = StringDecoder.GetString(-943616768) Then Exit Sub

        ' Each result row is compared with every visible row by row Tag, so the work grows with
        ' result rows times visible rows.
        Using dtConsulta As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943476627) & strListaIDs, True)
            For Each drIndividual In dtConsulta.Rows
                For i = dgElementos.FirstDisplayedScrollingRowIndex To dgElementos.FirstDisplayedScrollingRowIndex + dgElementos.DisplayedRowCount(True) - 1
                    If CType(dgElementos.Rows(i).Tag, Long) = CType(drIndividual(StringDecoder.GetString(-943717056)), Long) Then
                        dcIndividual = dgElementos.Rows(i).Cells
                        dcIndividual(StringDecoder.GetString(-943692385)).Value = drIndividual(StringDecoder.GetString(-943715327))
                        dcIndividual(StringDecoder.GetString(-943689727)).Value = drIndividual(StringDecoder.GetString(-943689727))
                        dcIndividual(StringDecoder.GetString(-943475944)).Value = drIndividual(StringDecoder.GetString(-943718184))
                        dcIndividual(StringDecoder.GetString(-943475015)).Value = drIndividual(StringDecoder.GetString(-943714845))

                        Dim strEstado As String = String.Empty
                        Dim foreColor As Color = Nothing
                        Dim backColor As Color = Nothing

                        ' EstadoDocumento returns the state text and colors through its ByRef
                        ' arguments, based on the row's date and ID.
                        AppGlobals.Variables.EstadoDocumento(AppGlobals.Connection, DrataLor.Estructuras.dcEstadoDocumento.NO_DEF, strEstado, foreColor, backColor, CType(drIndividual(StringDecoder.GetString(-943714845)), Date), CType(drIndividual(StringDecoder.GetString(-943717056)), Long))

                        ' The color returned in foreColor becomes the cell background and
                        ' backColor the text, both normally and when the cell is selected.
                        dcIndividual(StringDecoder.GetString(-943699119)).Style.BackColor = foreColor
                        dcIndividual(StringDecoder.GetString(-943699119)).Style.ForeColor = backColor
                        dcIndividual(StringDecoder.GetString(-943699119)).Style.SelectionBackColor = foreColor
                        dcIndividual(StringDecoder.GetString(-943699119)).Style.SelectionForeColor = backColor

                        dcIndividual(StringDecoder.GetString(-943705427)).Value = strEstado

                        dcIndividual = Nothing
                        ' Clearing the cell Tag marks the row as loaded so later ticks skip it,
                        ' while the ID stays in the row Tag.
                        dgElementos.Rows(i).Cells(0).Tag = 0
                    End If
                Next
            Next
        End Using
    End Sub

    Public WriteOnly Property IndiceProcesoLineaFlujoTrabajo As Long
        Set(value As Long)
            ' Each assignment creates a new workflow line object for the given index and replaces
            ' the previous one.
            _lineaFlujoTrabajo = New DrataLor.clsLineaFlujoTrabajo(value, AppGlobals.Connection)
        End Set
    End Property

    Private Sub Objeto_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Enter
        ' Entering the control always passes focus on to the grid.
        AppGlobals.Functions.DarFoco(dgElementos, False)
    End Sub

    Public Sub SetButtonsVisible(visible As Boolean)
        ' Shows or hides the add, open and delete buttons by the names they were created with.
        AppGlobals.Functions.BotonVisible(tsLista, StringDecoder.GetString(-943642693), visible, False)
        AppGlobals.Functions.BotonVisible(tsLista, StringDecoder.GetString(-943684645), visible, False)
        AppGlobals.Functions.BotonVisible(tsLista, StringDecoder.GetString(-943684690), visible, False)
    End Sub

    Private Sub eliminar_objeto()
        Dim objetoID As Long = AppGlobals.Functions.ItemID(dgElementos)
        If objetoID = 0 Then Exit Sub

        ' The question defaults to No (DefaultButton2), so pressing Enter does not delete.
        Dim registroTexto As String = AppGlobals.Languages.MensajePantallaReferencia(Nombre, StringDecoder.GetString(-943717423), DrataLor.Estructuras.tiTipoMensaje.Pregunta, String.Empty)
        Dim resultado As MsgBoxResult = MsgBox(registroTexto, MsgBoxStyle.YesNo Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2, StringDecoder.GetString(-943712925))

        ' The answer is kept in AppGlobals so other code can read the last dialog result.
        AppGlobals.LastMsgBoxResult = resultado
        If AppGlobals.LastMsgBoxResult = MsgBoxResult.No Then Exit Sub

        ' The statements run in this order: a fixed statement with no ID, the statements for the
        ' item's ID, then the agenda cleanup and the removals of related records, closing with
        ' another fixed statement.
        AppGlobals.Connection.Ejecutar(StringDecoder.GetString(-943703920), False)

        AppGlobals.Connection.Ejecutar(StringDecoder.GetString(-943475926) & objetoID, False)

        AppGlobals.Connection.Ejecutar(StringDecoder.GetString(-943475879) & objetoID, False)

        AppGlobals.Connection.Ejecutar(StringDecoder.GetString(-943475854) & objetoID, False)

        ' Agenda entries for each related document are removed by state: COMPLEMENTO and REALIZADO
        ' remove complementary comments; CERRADO, COBRADO and NO_DEF remove plain comments;
        ' CERRADO_COBRADO removes both; any other state removes none.
        Using dtDocumentos As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943475818) & objetoID & StringDecoder.GetString(-943475736), True)
            For Each drDocumento As DataRow In dtDocumentos.Rows
                Select Case CType(drDocumento(StringDecoder.GetString(-943717029)), DrataLor.Estructuras.dcEstadoDocumento)
                    Case DrataLor.Estructuras.dcEstadoDocumento.COMPLEMENTO, DrataLor.Estructuras.dcEstadoDocumento.REALIZADO
                        AppGlobals.Connection.BorrarAgenda(CType(drDocumento(StringDecoder.GetString(-943717056)), Long), DrataLor.Estructuras.dcTipoObjeto.COMENTARIO_DOC_COMPLEMENTARIO)
                    Case DrataLor.Estructuras.dcEstadoDocumento.CERRADO, DrataLor.Estructuras.dcEstadoDocumento.COBRADO
                        AppGlobals.Connection.BorrarAgenda(CType(drDocumento(StringDecoder.GetString(-943717056)), Long), DrataLor.Estructuras.dcTipoObjeto.COMENTARIO)
                    Case DrataLor.Estructuras.dcEstadoDocumento.CERRADO_COBRADO
                        AppGlobals.Connection.BorrarAgenda(CType(drDocumento(StringDecoder.GetString(-943717056)), Long), DrataLor.Estructuras.dcTipoObjeto.COMENTARIO)
                        AppGlobals.Connection.BorrarAgenda(CType(drDocumento(StringDecoder.GetString(-943717056)), Long), DrataLor.Estructuras.dcTipoObjeto.COMENTARIO_DOC_COMPLEMENTARIO)
                    Case DrataLor.Estructuras.dcEstadoDocumento.NO_DEF
                        AppGlobals.Connection.BorrarAgenda(CType(drDocumento(StringDecoder.GetString(-943717056)), Long), DrataLor.Estructuras.dcTipoObjeto.COMENTARIO)
                End Select
            Next
        End Using

        AppGlobals.Connection.Ejecutar(StringDecoder.GetString(-943475715) & objetoID, False)

        AppGlobals.Connection.Ejecutar(StringDecoder.GetString(-943476181) & objetoID & StringDecoder.GetString(-943475736), False)

        AppGlobals.Connection.Ejecutar(StringDecoder.GetString(-943708796), False)

        ' Only the grid row is removed here; the list is not requeried.
        dgElementos.Rows.Remove(dgElementos.SelectedRows(0))

    End Sub

    Public Sub SetFocusToGrid()
        AppGlobals.Functions.DarFoco(dgElementos, False)
    End Sub

    Private Sub mostrar_objetos_archivados()
        Dim registroID As Long = AppGlobals.Functions.ItemID(dgElementos)
        If registroID = 0 Then Exit Sub

        ' The lookup is expected to return a row, since Rows(0) is read without a count check.
        Using dtDatos As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943476145) & registroID, True)
            With dtDatos.Rows(0)
                AppGlobals.OpenFormByName(StringDecoder.GetString(-943669383), _objetoID, CType(.Item(StringDecoder.GetString(-943716875)), Long), 2, 0, 0, 0, DrataLor.Estructuras.dcTipoObjeto.NO_DEF, Nothing, Nothing, Nothing, Nothing, False, 0, 0, 0)
            End With

        End Using
    End Sub

    ''' <summary>
    ''' With recargar True the whole list is requeried. Otherwise, for each visible row, an ID
    ''' parked in the row Tag goes back into the cell Tag, and the rows on screen are loaded again.
    ''' For example, cell Tag 0 with row Tag 42 becomes cell Tag 42 with row Tag 0.
    ''' </summary>
    Public Sub RestoreRowTags(recargar As Boolean)
        If recargar Then
            consultar_lista()
        Else
            Dim drOriginal As DataGridViewRow
            Dim dgvX As DataGridViewRow
            For Each dgvX In dgElementos.Rows
                drOriginal = dgvX
                If CType(drOriginal.Cells(0).Tag, Long) = 0 And drOriginal.Visible = True Then
                    drOriginal.Cells(0).Tag = CType(drOriginal.Tag, Long)
                    drOriginal.Tag = 0
                End If
            Next

            consultar_info_adicional()
        End If
    End Sub

    Public Sub InsertAndShowRow(REMPLAZOID As Long)

        ' A zero ID, or a grid without its columns built, adds nothing.
        If REMPLAZOID = 0 Then Exit Sub
        If dgElementos.ColumnCount < 2 Then Exit Sub
        dgElementos.Rows.Insert(0, 1)
        ' The new top row gets only a pending ID; its text appears the next time
        ' consultar_info_adicional runs, such as after a scroll.
        dgElementos.Rows.Item(0).Cells(0).Tag = REMPLAZOID
        Dim Columna As DataGridViewCell


        For Each Columna In dgElementos.Rows.Item(0).Cells
            If Columna.Visible = True Then
                Try
                    ' Scrolls to the first visible cell of the new row; any exception from
                    ' FirstDisplayedCell just ends the method.
                    dgElementos.FirstDisplayedCell = dgElementos.Rows.Item(0).Cells(Columna.ColumnIndex)
                    Exit Sub

                Catch
                    Exit Sub
                End Try
            End If

        Next

    End Sub

    ''' <summary>
    ''' Index 1 moves up and 2 moves down; any other value reopens the current row. FocoRecuperado
    ''' stays True on every early exit and turns False only after the detail opens; for example,
    ''' Index 1 on row 0 exits at once and leaves it True.
    ''' </summary>
    Private Sub mover(ByVal Index As Byte, ByRef FocoRecuperado As Boolean)
        FocoRecuperado = True

        If dgElementos.SelectedRows.Count = 0 Then Exit Sub

        Dim RowIndex As Integer = dgElementos.SelectedRows(0).Index

        Select Case Index
            Case 1
                If (RowIndex - 1) < 0 Then Exit Sub
                RowIndex = RowIndex - 1
            Case 2
                If RowIndex + 1 > dgElementos.RowCount - 1 Then Exit Sub
                RowIndex = RowIndex + 1
            Case Else
        End Select

        ' Deselecting first keeps only one row selected, so SelectedRows(0) refers to the new row
        ' on the next call.
        dgElementos.SelectedRows(0).Selected = False
        dgElementos.Rows(RowIndex).Selected = True

        For Each Column As DataGridViewCell In dgElementos.Rows(RowIndex).Cells
            If Column.Visible = True Then
                Try
                    dgElementos.FirstDisplayedCell = dgElementos.Rows(RowIndex).Cells(Column.ColumnIndex)
                    Exit For
                Catch ex As Exception
                    Exit For
                End Try
            End If
        Next

        ' Opens the detail for the newly selected row, which triggers the same DOC_VENTA check as
        ' a normal open.
        mostrar_detalle(False)

        FocoRecuperado = False
    End Sub
End Class
