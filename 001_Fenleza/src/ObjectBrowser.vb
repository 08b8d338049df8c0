#Region "Imports"
Imports DrataLor
Imports DrataLor.Estructuras
#End Region

#Region "Ventana Datos Generico"

Partial Public NotInheritable Class ObjectBrowser

    ''' <summary>
    ''' Set on the first LoadView once the columns, toolbar and panels are built; ClearGrid resets
    ''' it so the next LoadView builds them again and applies the initial filter.
    ''' </summary>
    Private mCargado As Boolean = False
    Private mTipoCon As DrataLor.Estructuras.dcTipoObjeto
    Private mIDFicha As Long
    ''' <summary>
    ''' Kind of object that opened this list. It chooses the query shape in
    ''' SoloMostrarDatosDeActividad, the initial filter, and whether the Contenido and objIDPed
    ''' columns and the Buscar button are shown.
    ''' </summary>
    Private mTipoObjGeneraActividad As DrataLor.Estructuras.dcTipoObjeto
    Private mObjIDGeneraActividad As Long
    ''' <summary>
    ''' Filter currently in force. When it is a non-search filter it is also copied to Grid.Tag, so
    ''' a search with empty text can fall back to it.
    ''' </summary>
    Private mTipoFiltro As DrataLor.Estructuras.grTipoFiltro
    ''' <summary>
    ''' Always set to Actividad by LoadView and used as the objTiPar condition when the list is
    ''' opened from an activity-like object.
    ''' </summary>
    Private mTipoObjPadre As DrataLor.Estructuras.dcTipoObjeto
    Public Sub New()
        MyBase.New()

        ' Double-buffered user painting is enabled before InitializeComponent, so the child
        ' controls are created on a control that already has these styles.
        SetStyle(ControlStyles.AllPaintingInWmPaint Or _
          ControlStyles.UserPaint Or _
          ControlStyles.DoubleBuffer, True)

        UpdateStyles()

        InitializeComponent()
    End Sub
    Public Sub LoadView(ByVal IDFicha As Long, ByVal TipoCon As DrataLor.Estructuras.dcTipoObjeto, ByVal ObjIDGeneraActividad As Long, ByVal TipoObjIDGeneraActividad As DrataLor.Estructuras.dcTipoObjeto)

        mTipoCon = TipoCon
        mTipoObjGeneraActividad = TipoObjIDGeneraActividad
        mObjIDGeneraActividad = ObjIDGeneraActividad
        mTipoObjPadre = DrataLor.Estructuras.dcTipoObjeto.Actividad

        mIDFicha = IDFicha

        If mCargado = False Then
            CrearControles()
            mCargado = True

            ' Runs once per build, after mCargado is set, so repeated LoadView calls do not
            ' register the control again.
            AppGlobals.RegisterControlTracker(Me, "Cargar formulario")

            If mTipoObjGeneraActividad = DrataLor.Estructuras.dcTipoObjeto.Actividad Then
                SoloMostrarDatosDeActividad(DrataLor.Estructuras.grTipoFiltro.Todo)
            Else
                SoloMostrarDatosDeActividad(DrataLor.Estructuras.grTipoFiltro.Hoy)
            End If
        Else
            SoloMostrarDatosDeActividad(DrataLor.Estructuras.grTipoFiltro.Automatico)
        End If

    End Sub
    ''' <summary>
    ''' Must run before any query, because the query and lazy loading write to cells and tags of
    ''' these columns. The column names used here ("Contenido", "Creación", "Tipo", "objIDPed") are
    ''' the keys CargarDatosVisibles fills by name.
    ''' </summary>
    Private Sub CrearControles()
        Grid.Columns.Clear()
        Grid.SuspendLayout()

        AppGlobals.AddGridColumn(Nombre, Grid, "Id", 1, 80, DataGridViewContentAlignment.NotSet, tvTipoCampo.Entero64, 0, String.Empty)

        AppGlobals.AddGridColumn(Nombre, Grid, "Creación", 4, 80, DataGridViewContentAlignment.MiddleLeft, tvTipoCampo.Entero64, 0, String.Empty)

        AppGlobals.AddGridColumn(Nombre, Grid, "Contenido", 2, 250, DataGridViewContentAlignment.BottomLeft, tvTipoCampo.Entero64, 0, String.Empty)

        AppGlobals.AddGridColumn(Nombre, Grid, "Tipo", 3, 90, DataGridViewContentAlignment.MiddleCenter, tvTipoCampo.Fecha_y_hora_local, 0, String.Empty)

        AppGlobals.AddGridColumn(Nombre, Grid, "objIDPed", 5, 80, DataGridViewContentAlignment.NotSet, tvTipoCampo.Entero64, 0, String.Empty)

        Grid.ResumeLayout()
        Grid.Refresh()

        '==================================================================================
        '==================================================================================
        '==================================================================================
        'MENU HERRAMIENTAS
        AppGlobals.AddToolStripSeparator(ToolBar, "Herramientas", String.Empty)

        AppGlobals.AddToolStripButton(String.Empty, ToolBar, "Refrescar", 2, "Refrescar", String.Empty, 0, AddressOf HabilitarBotonesMenuHerramientas_VB, String.Empty, 1)

        AppGlobals.AddToolStripButton(String.Empty, ToolBar, "Buscar", 14, "Buscar", String.Empty, 0, AddressOf HabilitarBotonesMenuHerramientas_VB, String.Empty, 1)

        AppGlobals.AddToolStripSeparator(ToolBar, "Filtros", String.Empty)
        AppGlobals.AddToolStripButton(String.Empty, ToolBar, "Hoy", 13, "Hoy", String.Empty, 0, AddressOf HabilitarBotonesMenuHerramientas_VB, String.Empty, 1)
        AppGlobals.AddToolStripButton(String.Empty, ToolBar, "Todo", 37, "Todo", String.Empty, 0, AddressOf HabilitarBotonesMenuHerramientas_VB, String.Empty, 1)
        AppGlobals.AddToolStripButton(String.Empty, ToolBar, "Primeros x resultados", 15, "Primeros x resultados", String.Empty, 0, AddressOf HabilitarBotonesMenuHerramientas_VB, String.Empty, 1)
        '==================================================================================
        '==================================================================================
        '==================================================================================

        FooterPanel.BackColor = AppGlobals.ColorPalette.FondoEstado

        ' Activity-sourced lists hide the content and order columns and the search button. This
        ' runs after the columns are added, so the lookups by name succeed.
        If mTipoObjGeneraActividad = DrataLor.Estructuras.dcTipoObjeto.Actividad Then
            Grid.Columns.Item("objIDPed").Visible = False
            Grid.Columns.Item("Contenido").Visible = False

            AppGlobals.Functions.BotonVisible(ToolBar, "Buscar", False, True)
        End If

        '==================================================================================
        '==================================================================================
        '==================================================================================
        'PANEL COMANDOS
        With CommandBar
            .BorrarTodo()
            .Iniciar(My.Application.Info, mIDFicha, Nombre, Me, Nothing)

            .AgregarComando("pnlFechas", 1, 100, String.Empty)
        End With
        '==================================================================================
        '==================================================================================
        '==================================================================================
        'PANEL FECHAS
        DetailPanel.BackColor = AppGlobals.ColorPalette.FondoMarco

        ' The date selector is keyed by the view name joined to the connection type, so each
        ' connection type gets its own selector under this view name. Its FechaIni and FechaFin
        ' feed the Rango filter.
        DateSelector.Iniciar(My.Application.Info, mIDFicha, Nothing, Nombre & mTipoCon, False)

        DateSelector.Cargar(DetailPanel)
        '==================================================================================
        '==================================================================================
        '==================================================================================
        'PANEL BUSCAR
        SearchBox.Cargar(False)

    End Sub
    ''' <summary>
    ''' Single click handler for every toolbar button, dispatched on the item Name. Refrescar opens
    ''' the selected item's editor, Buscar opens the related order, and Primeros x resultados
    ''' re-queries through ApplyRowSelection(True).
    ''' </summary>
    Private Sub HabilitarBotonesMenuHerramientas_VB(sender As Object, e As System.EventArgs)
        Select Case DirectCast(sender, ToolStripItem).Name
            Case "Refrescar"
                EditarItemSeleccionado_VB()
            Case "Buscar"
                PropiedadesActualizadas_VB()
            Case "Hoy"
                SoloMostrarDatosDeActividad(DrataLor.Estructuras.grTipoFiltro.Hoy)
            Case "Todo"
                SoloMostrarDatosDeActividad(DrataLor.Estructuras.grTipoFiltro.Todo)
            Case "Primeros x resultados"
                ApplyRowSelection(True)
        End Select
    End Sub
    ''' <summary>
    ''' A negative RowIndex means the header was double-clicked, so no record is opened.
    ''' </summary>
    Private Sub ItemSeleccionadoClick_VB(sender As Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles Grid.CellDoubleClick
        If e.RowIndex < 0 Then Return

        EditarItemSeleccionado_VB()
    End Sub
    Private Sub ItemSeleccionadoEnter_VB(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Grid.KeyDown
        If e.KeyCode = Keys.Enter Then
            EditarItemSeleccionado_VB()

            ' Suppressing the key stops the grid's default Enter behaviour from moving the
            ' selection down after the editor opens.
            e.SuppressKeyPress = True
        End If
    End Sub
    ''' <summary>
    ''' ItemID returns 0 when there is no usable selection, and nothing opens then. The editor gets
    ''' PropiedadesGuardadas_VB as its save callback and PropiedadesEditadas_VB as its previous/next
    ''' navigation callback.
    ''' </summary>
    Private Sub EditarItemSeleccionado_VB()
        Dim lngSel As Long

        '======================================
        lngSel = AppGlobals.Functions.ItemID(Grid)
        '======================================
        If lngSel = 0 Then Return

        AppGlobals.OpenFormByName("objActividad", mIDFicha, lngSel, 0, 0, 0, 0, mTipoObjGeneraActividad, Nothing, Nothing, _
               New Fenleza.frmDatos.GuardadoHandler(AddressOf PropiedadesGuardadas_VB), New Fenleza.frmDatos.NavegacionHandler(AddressOf PropiedadesEditadas_VB), False, 0, 0, 0)

    End Sub
    ''' <summary>
    ''' Navigation callback from the editor: 1 moves up one row and 2 moves down one row. Cancel
    ''' starts True and becomes False only after a move happens. For example, with row 0 selected
    ''' and objValor 1 the method exits early and the editor is told the move was cancelled. Any
    ''' other objValor keeps the same row and reopens it.
    ''' </summary>
    Private Sub PropiedadesEditadas_VB(ByVal objValor As Byte, ByRef Cancel As Boolean)
        Cancel = True
        If Grid.SelectedRows.Count = 0 Then Exit Sub

        Dim CurrentRow As Integer

        CurrentRow = Grid.SelectedRows(0).Index

        Select Case objValor
            Case 1
                If CurrentRow - 1 < 0 Then Exit Sub
                CurrentRow -= 1
            Case 2
                If CurrentRow + 1 > Grid.RowCount - 1 Then Exit Sub
                CurrentRow += 1
        End Select

        Grid.SelectedRows(0).Selected = False
        Grid.Rows.Item(CurrentRow).Selected = True

        ' Scrolls the new row into view by making its first visible cell the first displayed cell.
        ' Setting FirstDisplayedCell can throw, for example when the cell cannot be displayed, so
        ' the error is swallowed and only the scroll is skipped.
        For Each dgvCell As DataGridViewCell In Grid.Rows.Item(CurrentRow).Cells
            If dgvCell.Visible Then
                Try
                    Grid.FirstDisplayedCell = Grid.Rows.Item(CurrentRow).Cells(dgvCell.ColumnIndex)
                Catch
                End Try

                Exit For
            End If
        Next

        Me.EditarItemSeleccionado_VB()
        Cancel = False
    End Sub
    ''' <summary>
    ''' Does nothing until the view has been built. Otherwise it empties the rows and marks the view
    ''' unbuilt, so the next LoadView rebuilds everything.
    ''' </summary>
    Public Sub ClearGrid()
        If mCargado = False Then Exit Sub

        mCargado = False

        Grid.Rows.Clear()
    End Sub
    Public ReadOnly Property ElementoSeleccionado As Long
        Get
            Return AppGlobals.Functions.ItemID(Grid)
        End Get
    End Property
    ''' <summary>
    ''' Builds and runs the list query, but fills only the record ID of each row into the first
    ''' cell's Tag. Visible rows are loaded later by CargarDatosVisibles when RefreshTimer fires. A
    ''' filter value that is not positive keeps the previous mTipoFiltro.
    ''' </summary>
    Private Sub SoloMostrarDatosDeActividad(ByVal objTipo As DrataLor.Estructuras.grTipoFiltro)
        If objTipo > 0 Then mTipoFiltro = objTipo

        If mTipoFiltro <> grTipoFiltro.Buscar Then
            Grid.Tag = mTipoFiltro
        End If

        Dim objSQL As String
        Dim dtbRes As DataTable
        Dim strAdicional As String = " "
        Dim strCondicional As String
        Dim strBusCliente As String
        Dim strJoinBusCliente As String = String.Empty
        Dim strLimite As String
        Dim strOrd As String
        Dim objCamposOriginales As String
        Dim ix As Integer

        strCondicional = " "
        objSQL = String.Empty
        strLimite = String.Empty
        strBusCliente = "LIKE '%%'"
        strOrd = " ORDER BY objAct.Creado DESC"

        ' The loop runs more than once only in the Buscar case: when the search text yields no
        ' condition, the previous filter saved in Grid.Tag replaces mTipoFiltro and the Select
        ' runs again with it. Every other branch leaves the loop on its first pass.
        Do
            Select Case mTipoFiltro
                Case grTipoFiltro.Todo
                    SearchBox.Borrar(String.Empty)
                    Exit Do
                Case grTipoFiltro.Rango
                    strAdicional = " AND objAct.Creado >= " & AppGlobals.Functions.FechaMySQL(DateSelector.FechaIni, True) & _
                        " AND objAct.Creado <= " & AppGlobals.Functions.FechaMySQL(DateSelector.FechaFin, True) & " "

                    SearchBox.Borrar(String.Empty)
                    Exit Do
                Case grTipoFiltro.Hoy
                    strLimite = " LIMIT 100"
                    Exit Do
                Case grTipoFiltro.Buscar
                    objCamposOriginales = AppGlobals.Functions.CadenaBuscarCliente(SearchBox.CadenaOriginal, True, False, False, "Cliente")

                    If Not (SearchBox.CadenaOriginal.Length = 0 Or objCamposOriginales.Length = 0) Then
                        Dim strSerieFolio As String = String.Empty
                        Dim lngFolio As Long = 0

                        ' The search text, upper-cased, is split into a series and a folio number.
                        ' The folio always becomes an exact-match condition, and a client-name
                        ' LIKE is ORed in only for client-sourced lists when the text is longer
                        ' than two characters.
                        AppGlobals.Functions.SerieFolio(SearchBox.CadenaOriginal.ToUpper, strSerieFolio, lngFolio)

                        strCondicional = "(objAct.objFolio = " & lngFolio & ")"

                        If mTipoObjGeneraActividad = DrataLor.Estructuras.dcTipoObjeto.Cliente And SearchBox.CadenaOriginal.Length > 2 Then
                            strJoinBusCliente = " Inner JOIN tblcte AS objCte ON objCte.MySQL_ID = objPla.Cliente_MySQL_ID"

                            If objCamposOriginales.Length > 0 Then
                                strCondicional &= " OR objCte.NombreComercial LIKE " & objCamposOriginales
                            End If
                        End If

                        strCondicional = " AND (" & strCondicional & ")"
                        strLimite = " LIMIT 50"
                        Exit Do
                    End If

                    ' With no earlier non-search filter to fall back on, an empty search leaves
                    ' the current rows untouched and no query runs.
                    If Grid.Tag Is Nothing OrElse CByte(Grid.Tag) = grTipoFiltro.Buscar Then
                        Grid.ResumeLayout()

                        Exit Sub
                    End If

                    mTipoFiltro = CType(CByte(Grid.Tag), grTipoFiltro)
                Case Else
                    Exit Do
            End Select
        Loop

        ' Client-sourced lists select activities by order ID and connection type. Activity-like
        ' sources also require the parent object ID and parent type. Any other source type leaves
        ' objSQL empty.
        Select Case mTipoObjGeneraActividad
            Case DrataLor.Estructuras.dcTipoObjeto.Cliente
                objSQL = "SELECT objAct.* FROM tblact objAct  " & strJoinBusCliente & _
             " WHERE objAct.objIDPed=" & mIDFicha & " AND objAct.TipoCon=" & mTipoCon & strAdicional & strCondicional
            Case DrataLor.Estructuras.dcTipoObjeto.Actividad, DrataLor.Estructuras.dcTipoObjeto.FichaObservacion, 30
                objSQL = "SELECT objAct.* FROM tblact objAct  WHERE objAct.objIDPar=" & mObjIDGeneraActividad & _
             " AND objAct.objTiPar = " & mTipoObjPadre & " AND objAct.TipoCon=" & mTipoCon & strAdicional & _
             " AND objAct.objIDPed=" & mIDFicha & " " & strCondicional
        End Select

        strBusCliente = strBusCliente.Replace("LIKE '%'", "LIKE '%%'")

        If strBusCliente = "LIKE '%%'" Then strBusCliente = String.Empty

        objSQL = objSQL & strBusCliente & " " & strOrd & " " & strLimite

        'Limpiar registros
        Grid.Rows.Clear()

        AppGlobals.SetFormCursor(Me.FindForm, True)

        ' Result rows arrive newest first (Creado DESC) and are written from the last grid row
        ' upward. The newest record therefore ends at the bottom: with 3 results, result 0 goes to
        ' grid row 2 and result 2 to grid row 0.
        dtbRes = AppGlobals.Connection.Consultar(objSQL, True)
        Using dtbRes
            RecordCountLabel.Text = AppGlobals.Functions.Formato(dtbRes.Rows.Count, DrataLor.Estructuras.tvTipoCampo.Entero16, 0, True, False)
            Grid.RowCount = dtbRes.Rows.Count

            ix = dtbRes.Rows.Count - 1
            For Each objRow As DataRow In dtbRes.Rows
                Grid.Rows(ix).Cells.Item(0).Tag = CLng(objRow("ID"))

                ix -= 1
            Next
        End Using

        AppGlobals.SetFormCursor(Me.FindForm, False)
        ' Starting the timer defers filling the visible rows until after the query, and the grid
        ' is already sized by then.
        RefreshTimer.Start()

        Grid.ResumeLayout()
        AppGlobals.Functions.LimpiarMemoria()
    End Sub
    Public ReadOnly Property Nombre As String
        Get
            Return "actGen"
        End Get
    End Property
    Public Sub FocusGrid()
        AppGlobals.Functions.DarFoco(Grid, False)
    End Sub
    ''' <summary>
    ''' True re-runs the current query. False re-arms every visible row that was already loaded, by
    ''' moving the ID kept in the row Tag back into the first cell's Tag and clearing the row Tag,
    ''' then reloads the displayed rows.
    ''' </summary>
    Public Sub ApplyRowSelection(ByVal Ascendente As Boolean)
        If Ascendente Then
            SoloMostrarDatosDeActividad(DrataLor.Estructuras.grTipoFiltro.Automatico)
        Else
            For Each dr As DataGridViewRow In Grid.Rows
                With dr
                    If CLng(.Cells.Item(0).Tag) = 0 And .Visible = True Then
                        .Cells.Item(0).Tag = CLng(.Tag)  'Mostrar con el ID anterior
                        .Tag = 0                         'Borrar el ID anterior
                    End If
                End With
            Next
            CargarDatosVisibles()
        End If
    End Sub
    ''' <summary>
    ''' Adds one pending row at the top holding the given ID in its first cell's Tag and scrolls to
    ''' it. The row's columns are filled only when a later CargarDatosVisibles runs. A zero ID, or a
    ''' grid with fewer than two columns, is ignored.
    ''' </summary>
    Public Sub InsertRowAtTop(ByVal cantidad As Long)
        If cantidad = 0 Then Exit Sub

        If Grid.ColumnCount < 2 Then Exit Sub

        Grid.Rows.Insert(0, 1)
        Grid.Rows.Item(0).Cells.Item(0).Tag = cantidad

        'Mover scroll hasta arriba
        For Each dgvCell As DataGridViewCell In Grid.Rows.Item(0).Cells
            If dgvCell.Visible Then

                Try
                    Grid.FirstDisplayedCell = Grid.Rows.Item(0).Cells(dgvCell.ColumnIndex)
                Catch
                End Try

                Exit For
            End If
        Next
    End Sub
    ''' <summary>
    ''' Save callback from the activity editor; objValor must be True for the saved ID to be
    ''' inserted at the top.
    ''' </summary>
    Private Sub PropiedadesGuardadas_VB(ByVal ID As Long, ByVal objValor As Boolean)
        Dim Cancel As Boolean = objValor

        If Cancel = False Then Exit Sub

        'Mover y borrar de la lista
        InsertRowAtTop(ID)
    End Sub
    ''' <summary>
    ''' Reads the ID from the Contenido column of the selected row and opens the matching order,
    ''' passing that order's own Modo from tblped.
    ''' </summary>
    Private Sub PropiedadesActualizadas_VB()
        Dim dr As DataRow
        Dim lngSel As Long

        '======================================
        lngSel = AppGlobals.Functions.ItemID(Grid, "Contenido")
        '======================================

        If lngSel = 0 Then Exit Sub

        Using dtbPed As DataTable = AppGlobals.Connection.Consultar("Select * FROM tblped WHERE MySQL_ID = " & lngSel, True)
            dr = dtbPed.Rows.Item(0)

            AppGlobals.OpenFormByName("frmPedido", mIDFicha, CLng(dr.Item("MySQL_ID")), CInt(dr.Item("Modo")), 0, 0, 0, DrataLor.Estructuras.dcTipoObjeto.Cliente, Nothing, Nothing, Nothing, Nothing, False, 0, 0, 0)

            'Limpiar objetos
            dr = Nothing
        End Using
    End Sub
    ''' <summary>
    ''' Command bar callback: looks among this control's direct children for one named "frm" plus
    ''' the table name. It positions that child where the command bar says and brings it to the
    ''' front; when no such child exists, nothing happens.
    ''' </summary>
    Private Sub PropiedadesActualizadas_VB(objTABLA As String) Handles CommandBar.BotonAplicado
        Dim c As Control
        Dim encontrados As Control()

        encontrados = Me.Controls.Find("frm" & objTABLA, False)
        If encontrados.Length = 0 Then Exit Sub

        c = encontrados(0)

        c.Select()

        Dim p As Point

        p = CommandBar.Posicion(objTABLA, c.Width)

        If Not c Is Nothing Then
            c.Location = p
            c.Show()
            c.BringToFront()
        End If
    End Sub
    Private Sub OcultarTodo() Handles CommandBar.OcultarTodo
        OcultarPanelFormato(False)
    End Sub
    Private Sub OcultarPanelFormato(ByVal Todo As Boolean)
        For Each c As Control In Me.Controls
            If Not TypeOf (c) Is Panel Then Continue For

            If c.Name.Contains("frm") Then
                c.Hide()
            End If
        Next

        If Todo Then
            CommandBar.UltimoMostrado = String.Empty
        End If
    End Sub
    ''' <summary>
    ''' Loads full data only for rows currently on screen. A row is pending while its first cell's
    ''' Tag holds an ID greater than 0. For each pending row the ID is copied into the row Tag, and
    ''' after filling the first-cell Tag becomes 0, so scrolling back over a loaded row does not
    ''' query it again.
    ''' </summary>
    Private Sub CargarDatosVisibles()
        If Grid.RowCount = 0 Then Exit Sub

        Dim IDRelaciones As String
        Dim objSQL As String
        Dim dr0 As DataRow

        'ENCONTRAR LAS FICHAS MOSTRADAS
        Dim intFirst As Integer = Grid.FirstDisplayedScrollingRowIndex
        Dim intLast As Integer = Grid.FirstDisplayedScrollingRowIndex + Grid.DisplayedRowCount(True) - 1
        Dim ix As Integer
        IDRelaciones = "("
        For ix = intFirst To intLast
            If CLng(Grid.Rows(ix).Cells(0).Tag) > 0 Then
                IDRelaciones = IDRelaciones & "," & CLng(Grid.Rows(ix).Cells(0).Tag)
                Grid.Rows(ix).Tag = CLng(Grid.Rows(ix).Cells(0).Tag)
            End If
        Next

        ' For visible IDs 7 and 9 the string grows as "(,7,9", and the replace turns it into
        ' "(7,9)". With no pending rows it stays "()" and no query is sent.
        IDRelaciones = IDRelaciones.Replace("(,", "(") & ")"
        If IDRelaciones = "()" Then Exit Sub

        objSQL = "SELECT * FROM tblact WHERE ID IN" & IDRelaciones

        Using dtb As DataTable = AppGlobals.Connection.Consultar(objSQL, True)
            Dim intC As Integer
            intC = 0

            For Each dr0 In dtb.Rows
                intC += 1

                ' Each returned record is matched to its visible row through the row Tag, since
                ' the IN query does not return rows in grid order.
                For ix = intFirst To intLast
                    Dim dgCeldas As DataGridViewCellCollection

                    If CLng(Grid.Rows(ix).Tag) = CLng(dr0("ID")) Then
                        dgCeldas = Grid.Rows(ix).Cells

                        ' Contenido shows the content followed by the media name, plus " (OC)"
                        ' when objFolModPed is 1. Its Tag of 1 and the Creación Tag holding the
                        ' creation sequence are stored alongside the displayed values.
                        dgCeldas("Contenido").Value = CStr(dr0("Contenido")) & CStr(dr0("MediaName")) & CStr(IIf(CByte(dr0("objFolModPed")) = 1, " (OC)", String.Empty))
                        dgCeldas("Contenido").Tag = 1
                        dgCeldas("Creación").Value = LicenseManager.DecodeCipherText(CStr(dr0("Creación")))
                        dgCeldas("Creación").Tag = CLng(dr0("SecuenciaCreación"))

                        dgCeldas("objIDPed").Value = dr0("objIDPed")
                        dgCeldas("Tipo").Value = dr0("ModoCaptura")
                        dgCeldas = Nothing

                        Grid.Rows(ix).Cells(0).Tag = 0
                    End If
                Next
            Next
        End Using
    End Sub
    ''' <summary>
    ''' While the application is flagged as stopped the tick returns before Stop, so the timer keeps
    ''' firing until loading is allowed. Otherwise the timer stops and fires only once per start.
    ''' </summary>
    Private Sub RefreshTimer_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles RefreshTimer.Tick
        If AppGlobals.Connection.GeneralAplicacionDetenida = True Then Exit Sub

        RefreshTimer.Stop()
        CargarDatosVisibles()
    End Sub
    ''' <summary>
    ''' Restarting on every scroll event delays loading until scrolling pauses for one timer
    ''' interval, so only the rows that end up on screen are queried.
    ''' </summary>
    Private Sub Grid_Scroll(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles Grid.Scroll
        RefreshTimer.Stop()
        RefreshTimer.Start()
    End Sub
    ''' <summary>
    ''' Typed letters A–Z (65–90), a–z (97–122) and digits 0–9 (48–57) are forwarded to the search
    ''' box with the character already entered. The keypress is marked handled so the grid does not
    ''' act on it.
    ''' </summary>
    Private Sub Grid_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Grid.KeyPress
        Dim lngAsc As Integer

        lngAsc = Asc(e.KeyChar)

        If lngAsc >= 65 AndAlso lngAsc <= 90 _
        OrElse (lngAsc >= 48 AndAlso lngAsc <= 57 _
        OrElse lngAsc >= 97 AndAlso lngAsc <= 122) Then
            SearchBox.DarFoco(CStr(e.KeyChar), False)

            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' The search box event re-runs the query in Buscar mode. An empty search falls back to the
    ''' last non-search filter kept in Grid.Tag.
    ''' </summary>
    Private Sub SearchBox_Buscar(ByRef vGrid As System.Windows.Forms.DataGridView, ByRef vMenu As System.Windows.Forms.ToolStrip) Handles SearchBox.Buscar
        SoloMostrarDatosDeActividad(DrataLor.Estructuras.grTipoFiltro.Buscar)
    End Sub
    Public Sub FocusSearchBox()
        SearchBox.DarFoco(String.Empty, False)
    End Sub

    Private Sub SearchBox_QuitarFoco(bolSiguiente As Boolean) Handles SearchBox.QuitarFoco
        Grid.Select()
    End Sub
End Class
#End Region
