' Displays a list of records in a grid with a toolbar and a search box, and opens the selected
' record in another form. LoadForObject stores the contract ID, the value in vgTicketIDControlado
' and the object type. On the first call it builds the columns and toolbar and runs FiltroListado.
' FiltroListado only queries the row IDs: it sizes the grid and parks each ID in the row's first
' cell Tag, then starts the timer. When the timer fires, CargarDatosVisibles fills in details for
' the rows on screen and clears their first-cell Tag. ReloadAll(False) sets those Tags again so
' the rows are refetched, and Reset clears the first-load flag so the next LoadForObject repeats
' the setup.
Partial Public NotInheritable Class ObjectListControl2
    Inherits System.Windows.Forms.UserControl


#Region "Declaraciones"
    ''' <summary>
    ''' Object type of the current context. It decides the initial filter, which toolbar buttons and
    ''' columns are shown, and which SQL prefix FiltroListado uses.
    ''' </summary>
    Private vgTipoObjetoControlado As DrataLor.Estructuras.dcTipoObjeto
    ''' <summary>
    ''' First-load flag. While False, LoadForObject does the full setup and then sets it True. Reset
    ''' turns it back to False.
    ''' </summary>
    Private vgMostrarControlesEmpresa As Boolean = False

    ''' <summary>
    ''' Contract context. A value above zero sends FiltroListado down the contract branch and is
    ''' passed to the forms that get opened. At zero, FuncionDatosGeneral reads the contract from
    ''' the selected grid row instead.
    ''' </summary>
    Private vgContratoID As Long
    Private vgEmpresaControlada As DrataLor.Estructuras.celEmpresa
    ''' <summary>
    ''' Passed into the contract-type query in FiltroListado and into OpenFormInstance as its first
    ''' and fifth arguments.
    ''' </summary>
    Private vgTicketIDControlado As Long
    ''' <summary>
    ''' Built only by the IndiceProcesoLineaFlujoTrabajo setter, from the given index and the shared
    ''' connection.
    ''' </summary>
    Private lineaFlujoTrabajoControlada As DrataLor.clsLineaFlujoTrabajo
    ''' <summary>
    ''' Current filter. FiltroListado keeps it when called with a non-positive Tipo, which lets a
    ''' refresh rerun the last listing.
    ''' </summary>
    Private vgTipoListadoActual As DrataLor.Estructuras.grTipoFiltro

#End Region

    ''' <summary>
    ''' Turns on user painting and double buffering before InitializeComponent, so the grid and
    ''' panels repaint without flicker.
    ''' </summary>
    Public Sub New()
        Me.SetStyle(System.Windows.Forms.ControlStyles.UserPaint Or System.Windows.Forms.ControlStyles.AllPaintingInWmPaint Or System.Windows.Forms.ControlStyles.DoubleBuffer, True)
        Me.UpdateStyles()
        'Esta llamada al Diseñador es necesaria.
        Me.InitializeComponent()

    End Sub


    ''' <summary>
    ''' Must be called before the control shows data. A later call while still loaded only updates
    ''' the stored IDs and type and reruns the current filter, without rebuilding the columns or
    ''' toolbar.
    ''' </summary>
    Public Sub LoadForObject(ByVal ContratoID As Long,
                             ByVal TicketID As Long,
                             ByVal TipoObjetoControlado As DrataLor.Estructuras.dcTipoObjeto)
        vgTipoObjetoControlado = TipoObjetoControlado
        vgTicketIDControlado = TicketID
        vgContratoID = ContratoID

        ' First-load path: load the window's language options, build the columns and toolbar, then
        ' pick a starting listing by object type.
        If Not vgMostrarControlesEmpresa Then
            AppGlobals.Languages.CargarOpcionesVentana(Me, 2, Me.Nombre, False, True, Nothing, True, Nothing)

            CrearColumnasPrimerasGrid()

            vgMostrarControlesEmpresa = True

            Select Case vgTipoObjetoControlado
                Case DrataLor.Estructuras.dcTipoObjeto.Contratos, DrataLor.Estructuras.dcTipoObjeto.ItemsContrato, DrataLor.Estructuras.dcTipoObjeto.Facturas
                    FiltroListado(DrataLor.Estructuras.grTipoFiltro.Empresas)
                    ' The contract-related types fill the visible rows right away instead of
                    ' waiting for the timer that FiltroListado starts. Object types not named in
                    ' this Select get no initial listing.
                    CargarDatosVisibles(False)

                Case DrataLor.Estructuras.dcTipoObjeto.Usuarios
                    FiltroListado(DrataLor.Estructuras.grTipoFiltro.Busqueda)

                Case DrataLor.Estructuras.dcTipoObjeto.Ninguno
                    FiltroListado(DrataLor.Estructuras.grTipoFiltro.Todos)
            End Select

            ' The tracker is registered once per first load; a call after Reset registers again.
            AppGlobals.RegisterControlTracker(Me, StringDecoder.GetString(-943716559))

        Else
            ' Ninguno does not replace vgTipoListadoActual, so the previous listing is queried
            ' again with the new IDs.
            FiltroListado(DrataLor.Estructuras.grTipoFiltro.Ninguno)
        End If

    End Sub

    ''' <summary>
    ''' Replaces the grid's columns only when it holds exactly one column: that column is cleared
    ''' and the nine columns below are added. The toolbar is built only while it is empty, so its
    ''' buttons reflect the object type and permissions of that first build. The per-type visibility
    ''' changes and the search box reset run on every call.
    ''' </summary>
    Private Sub CrearColumnasPrimerasGrid()

        If dgvResultado.ColumnCount = 1 Then
            dgvResultado.Columns.Clear()
            ' Layout is suspended until all nine columns are added, then resumed and refreshed
            ' once.
            dgvResultado.SuspendLayout()

            AppGlobals.AddGridColumn(Me.Nombre,
                                     dgvResultado,
                                     StringDecoder.GetString(-943686942),
                                     1, 350,
                                     DataGridViewContentAlignment.BottomLeft,
                                     DrataLor.Estructuras.tvTipoCampo.Textbox, 0, String.Empty)

            AppGlobals.AddGridColumn(Me.Nombre,
                                     dgvResultado,
                                     StringDecoder.GetString(-943692250),
                                     2, 150,
                                     DataGridViewContentAlignment.BottomLeft,
                                     DrataLor.Estructuras.tvTipoCampo.Textbox, 0, String.Empty)

            AppGlobals.AddGridColumn(Me.Nombre,
                                     dgvResultado,
                                     StringDecoder.GetString(-943692287),
                                     3, 150,
                                     DataGridViewContentAlignment.BottomLeft,
                                     DrataLor.Estructuras.tvTipoCampo.Textbox, 0, String.Empty)

            AppGlobals.AddGridColumn(Me.Nombre,
                                     dgvResultado,
                                     StringDecoder.GetString(-943692747),
                                     9, 80,
                                     DataGridViewContentAlignment.BottomLeft,
                                     DrataLor.Estructuras.tvTipoCampo.Textbox, 0, String.Empty)

            AppGlobals.AddGridColumn(Me.Nombre,
                                     dgvResultado,
                                     StringDecoder.GetString(-943692385),
                                     8, 80,
                                     DataGridViewContentAlignment.BottomLeft,
                                     DrataLor.Estructuras.tvTipoCampo.Textbox, 0, String.Empty)

            AppGlobals.AddGridColumn(Me.Nombre,
                                     dgvResultado,
                                     StringDecoder.GetString(-943692643),
                                     4, 150,
                                     DataGridViewContentAlignment.BottomLeft,
                                     DrataLor.Estructuras.tvTipoCampo.Textbox, 0, String.Empty)

            AppGlobals.AddGridColumn(Me.Nombre,
                                     dgvResultado,
                                     StringDecoder.GetString(-943692113),
                                     5, 120,
                                     DataGridViewContentAlignment.NotSet,
                                     DrataLor.Estructuras.tvTipoCampo.Textbox, 0, String.Empty)

            AppGlobals.AddGridColumn(Me.Nombre,
                                     dgvResultado,
                                     StringDecoder.GetString(-943572948),
                                     6, 120,
                                     DataGridViewContentAlignment.NotSet,
                                     DrataLor.Estructuras.tvTipoCampo.Textbox, 0, String.Empty)

            AppGlobals.AddGridColumn(Me.Nombre,
                                     dgvResultado,
                                     StringDecoder.GetString(-943584948),
                                     7, 90,
                                     DataGridViewContentAlignment.MiddleCenter,
                                     DrataLor.Estructuras.tvTipoCampo.Fecha, 0, String.Empty)

            dgvResultado.ResumeLayout()
            dgvResultado.Refresh()
        End If

        ' Each button is wired to ctmClick, which tells buttons apart by the Name given here. A
        ' button left out by a failed permission check or a different object type never exists, so
        ' its ctmClick case simply never fires.
        If ts.Items.Count = 0 Then
            AppGlobals.AddToolStripSeparator(ts, StringDecoder.GetString(-943682002), String.Empty)
            If LicenseManager.HasPermission(StringDecoder.GetString(-943465552), vgContratoID) Then AppGlobals.AddToolStripButton(String.Empty, ts, StringDecoder.GetString(-943642693), 1, StringDecoder.GetString(-943642693), String.Empty, 0, AddressOf ctmClick, String.Empty, 1)
            AppGlobals.AddToolStripButton(String.Empty, ts, StringDecoder.GetString(-943684645), 2, StringDecoder.GetString(-943682526), String.Empty, 0, AddressOf ctmClick, String.Empty, 1)
            If vgTipoObjetoControlado = DrataLor.Estructuras.dcTipoObjeto.Ninguno Then AppGlobals.AddToolStripButton(String.Empty, ts, StringDecoder.GetString(-943663910), 14, StringDecoder.GetString(-943663214), String.Empty, 0, AddressOf ctmClick, String.Empty, 1)
            If LicenseManager.HasPermission(StringDecoder.GetString(-943465520), vgContratoID) Then AppGlobals.AddToolStripButton(String.Empty, ts, StringDecoder.GetString(-943684690), 3, StringDecoder.GetString(-943684690), String.Empty, 0, AddressOf ctmClick, String.Empty, 1)
            AppGlobals.AddToolStripSeparator(ts, StringDecoder.GetString(-943597625), String.Empty)
            AppGlobals.AddToolStripButton(String.Empty, ts, StringDecoder.GetString(-943481311), 13, StringDecoder.GetString(-943481311), String.Empty, 0, AddressOf ctmClick, String.Empty, 1)
            AppGlobals.AddToolStripButton(String.Empty, ts, StringDecoder.GetString(-943648226), 15, StringDecoder.GetString(-943648226), String.Empty, 0, AddressOf ctmClick, String.Empty, 1)
        End If

        ' Object types without a case keep every button and column as built.
        Select Case vgTipoObjetoControlado
            Case DrataLor.Estructuras.dcTipoObjeto.Ninguno
                AppGlobals.Functions.BotonVisible(ts, StringDecoder.GetString(-943642693), False, True)

            Case DrataLor.Estructuras.dcTipoObjeto.Contratos
                dgvResultado.Columns.Item(StringDecoder.GetString(-943686942)).Visible = False
                dgvResultado.Columns.Item(StringDecoder.GetString(-943692385)).Visible = True

            Case DrataLor.Estructuras.dcTipoObjeto.Usuarios
                AppGlobals.Functions.BotonVisible(ts, StringDecoder.GetString(-943642693), False, True)
                pnlBarra.Hide()

        End Select

        ' Loads the search box and clears its text, so the first FiltroListado search sees an
        ' empty string.
        ocxBuscar.Cargar(False)
        ocxBuscar.Borrar(String.Empty)

        pnlBarra.BackColor = AppGlobals.ColorPalette.FondoEstado


    End Sub

    ''' <summary>
    ''' Dispatches toolbar clicks on the item's Name. New opens an empty record with ID 0, open
    ''' shows the selected one, the filter button lists by company, and refresh runs
    ''' ReloadAll(True). Two more buttons call ExpedientesFicha and FichaEmpresa. A name with no
    ''' matching case does nothing.
    ''' </summary>
    Private Sub ctmClick(ByVal sender As Object, ByVal e As System.EventArgs)
        Select Case CType(sender, System.Windows.Forms.ToolStripItem).Name
            Case StringDecoder.GetString(-943642693)
                FuncionDatosGeneral(True)

            Case StringDecoder.GetString(-943684645)
                FuncionDatosGeneral(False)

            Case StringDecoder.GetString(-943481311)
                FiltroListado(DrataLor.Estructuras.grTipoFiltro.Empresas)

            Case StringDecoder.GetString(-943684690)
                ExpedientesFicha()

            Case StringDecoder.GetString(-943648226)
                ReloadAll(True)

            Case StringDecoder.GetString(-943663910)
                FichaEmpresa()
        End Select
    End Sub

    Private Sub Listado_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvResultado.CellDoubleClick
        ' A header double-click reports RowIndex -1 and is ignored.
        If e.RowIndex < 0 Then Exit Sub

        Me.FuncionDatosGeneral(False)

    End Sub

    Private Sub Listado_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dgvResultado.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                FuncionDatosGeneral(False)
                ' Stops the grid from also moving the selection down a row when Enter opens the
                ' record.
                e.SuppressKeyPress = True
        End Select
    End Sub

    Private Sub dgv_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles dgvResultado.KeyPress

        Select Case Asc(e.KeyChar)
            ' ASCII ranges for A-Z, 0-9 and a-z. For example, typing "k" (107) over the grid sends
            ' that character to the search box and marks the key handled, so the grid does not do
            ' its own incremental search.
            Case 65 To 90, 48 To 57, 97 To 122
                ocxBuscar.DarFoco(e.KeyChar, False)
                e.Handled = True
        End Select

    End Sub


    ''' <summary>
    ''' Opens the record form for the selected row, or for a new record when NuevoRegistro is True,
    ''' in which case the record ID is 0. With no selection, or no contract ID available, nothing
    ''' opens. The form gets AlAceptarEmpresa to call after acceptance and PostBorradoRegistro to
    ''' call for navigation or deletion.
    ''' </summary>
    Private Sub FuncionDatosGeneral(ByVal NuevoRegistro As Boolean,
                                    Optional ByVal TipoObjeto As DrataLor.Estructuras.dcTipoObjeto = DrataLor.Estructuras.dcTipoObjeto.Ninguno)

        Dim vlSelectedID As Long

        If Not NuevoRegistro Then
            vlSelectedID = AppGlobals.Functions.ItemID(dgvResultado)
            If vlSelectedID = 0 Then Exit Sub
        Else
            vlSelectedID = 0
        End If

        Dim vlContratoID As Long

        ' Without a stored contract, each row carries its own contract in a column. A row lacking
        ' it, such as a company header row, opens nothing.
        If vgContratoID = 0 Then
            vlContratoID = AppGlobals.Functions.ItemID(dgvResultado, StringDecoder.GetString(-943692287))
            If vlContratoID = 0 Then Exit Sub
        Else
            vlContratoID = vgContratoID
        End If

        AppGlobals.OpenFormInstance(vgTicketIDControlado, StringDecoder.GetString(-943669760), vlContratoID, vlSelectedID, vgTicketIDControlado, 0, 0, 0,
                                    DrataLor.Estructuras.dcTipoObjeto.Contratos, Nothing, Nothing, AddressOf AlAceptarEmpresa, AddressOf PostBorradoRegistro, False, 0, 0, 0)


    End Sub

    ''' <summary>
    ''' Callback from the opened form. NavegarElemento is set True first, so every early exit
    ''' reports True to the caller. It becomes False only after the neighbouring row has been
    ''' selected and reopened through FuncionDatosGeneral.
    ''' </summary>
    Private Sub PostBorradoRegistro(ByVal Borrado As Byte, ByRef NavegarElemento As Boolean)
        Dim vlIndex As Integer

        NavegarElemento = True
        If dgvResultado.SelectedRows.Count = 0 Then Exit Sub

        vlIndex = dgvResultado.SelectedRows(0).Index

        Select Case Borrado
            Case 1  'Para saber que ha bajado elemento seleccionado 
                ' Borrado 1 moves the selection to the previous row and 2 to the next. At either
                ' end the method stops with its row still selected and NavegarElemento left True.
                ' Any other value reselects the same row.
                If (vlIndex - 1) < 0 Then Exit Sub
                vlIndex -= 1

            Case 2  'Para saber que ha subido elemento seleccionado 
                If (vlIndex + 1) > dgvResultado.RowCount - 1 Then Exit Sub
                vlIndex += 1
        End Select
        ' The current row is deselected first, so only the target row is left selected when ItemID
        ' reads the selection.
        dgvResultado.SelectedRows(0).Selected = False
        dgvResultado.Rows(vlIndex).Selected = True

        Dim vlCell As DataGridViewCell
        ' FirstDisplayedCell accepts only a visible cell, so the loop takes the first visible one.
        ' Any exception just ends the scroll attempt, and the record still reopens below.
        For Each vlCell In dgvResultado.Rows(vlIndex).Cells
            If vlCell.Visible Then
                Try
                    dgvResultado.FirstDisplayedCell = dgvResultado.Rows(vlIndex).Cells(vlCell.ColumnIndex)
                    Exit For
                Catch
                    Exit For
                End Try
            End If
        Next

        Call FuncionDatosGeneral(False)
        NavegarElemento = False

    End Sub

    ''' <summary>
    ''' Does nothing unless the control has been loaded. Only the rows are cleared; the columns and
    ''' toolbar stay, so the next LoadForObject leaves them unchanged and sets the context again.
    ''' </summary>
    Public Sub Reset()
        If Not vgMostrarControlesEmpresa Then Exit Sub

        vgMostrarControlesEmpresa = False
        dgvResultado.Rows.Clear()

    End Sub

    ''' <summary>
    ''' ID of the selected row as read by AppGlobals.Functions.ItemID; the same value
    ''' FuncionDatosGeneral opens.
    ''' </summary>
    Public ReadOnly Property ElementoSeleccionado As Long
        Get
            Return AppGlobals.Functions.ItemID(dgvResultado)
        End Get
    End Property

    ''' <summary>
    ''' Fixed key used as the window name for language loading, column creation and on-screen
    ''' messages.
    ''' </summary>
    Public ReadOnly Property Nombre As String
        Get
            Return StringDecoder.GetString(-943465483)
        End Get
    End Property

    ''' <summary>
    ''' Doubles every backslash and every single quote, so a search text becomes a string literal.
    ''' For example, O'Brien becomes O''Brien and a\b becomes a\\b. Nothing becomes an empty string.
    ''' </summary>
    Private Shared Function EscaparCadenaSQL(ByVal Cadena As String) As String
        If Cadena Is Nothing Then Return String.Empty
        Return Cadena.Replace("\", "\\").Replace("'", "''")
    End Function

    ''' <summary>
    ''' Rebuilds the grid's row list from a query for the given filter. Only IDs are loaded here;
    ''' CargarDatosVisibles fills the details once the timer fires. Every filter except Busqueda is
    ''' stored in dgvResultado.Tag, so clearing the search text can return to the last non-search
    ''' listing.
    ''' </summary>
    Private Sub FiltroListado(ByVal Tipo As DrataLor.Estructuras.grTipoFiltro)
        If Tipo > 0 Then
            vgTipoListadoActual = Tipo
        End If

        If vgTipoListadoActual <> DrataLor.Estructuras.grTipoFiltro.Busqueda Then
            dgvResultado.Tag = vgTipoListadoActual
        End If

        Dim vlSQL As String = String.Empty
        Dim vlWhere As String = String.Empty
        Dim vlRowIndex As Integer
        Dim vlTablas As String = String.Empty
        Dim vlEstilo As DataGridViewCellStyle
        Dim vlOrden As String = String.Empty
        Dim vlCadenaEmpresa As String
        Dim vlCadenaUsuarios As String

        ' The Do loop exists only so that Continue Do can rebuild the query after an empty search
        ' switches back to the stored filter. Every other path leaves through Exit Sub or Exit Do.
        Do
            If vgContratoID > 0 Then
                Select Case vgTipoListadoActual
                    Case DrataLor.Estructuras.grTipoFiltro.Todos
                        dgvResultado.ResumeLayout()
                        Exit Sub

                    Case DrataLor.Estructuras.grTipoFiltro.Busqueda
                        vlCadenaEmpresa = AppGlobals.Functions.CadenaBuscarCliente(ocxBuscar.CadenaOriginal, True, False, False, StringDecoder.GetString(-943475222))

                        ' An empty search restarts the loop with the filter saved in
                        ' dgvResultado.Tag, unless none is saved or the saved value is 4. In that
                        ' case it returns without touching the current rows.
                        If ocxBuscar.CadenaOriginal.Length = 0 Then
                            If dgvResultado.Tag IsNot Nothing AndAlso CByte(dgvResultado.Tag) <> 4 Then
                                vgTipoListadoActual = CType(CByte(dgvResultado.Tag), DrataLor.Estructuras.grTipoFiltro)
                                Continue Do
                            End If
                            dgvResultado.ResumeLayout()
                            Exit Sub
                        End If

                        ' The escaped search text is inserted four times, once for each column
                        ' searched. The clause from CadenaBuscarCliente is appended with a fixed
                        ' connector only when it is not empty, and the whole condition is then
                        ' wrapped in opening and closing text.
                        vlWhere = StringDecoder.GetString(-943465963) & EscaparCadenaSQL(ocxBuscar.CadenaOriginal) &
                            StringDecoder.GetString(-943465928) & EscaparCadenaSQL(ocxBuscar.CadenaOriginal) &
                            StringDecoder.GetString(-943465918) & EscaparCadenaSQL(ocxBuscar.CadenaOriginal) &
                            StringDecoder.GetString(-943465880) & EscaparCadenaSQL(ocxBuscar.CadenaOriginal) &
                            StringDecoder.GetString(-943465869)
                        vlTablas = StringDecoder.GetString(-943465843)
                        If vlCadenaEmpresa.Length > 0 Then
                            vlWhere = vlWhere & StringDecoder.GetString(-943573812) & vlCadenaEmpresa
                        End If
                        vlWhere = StringDecoder.GetString(-943624331) & vlWhere & StringDecoder.GetString(-943695351)
                        vlOrden = StringDecoder.GetString(-943482103)
                End Select


                ' Only Ninguno and the three contract-related types build a statement in this
                ' branch; they differ in prefix and in the added vgTicketIDControlado condition.
                Select Case vgTipoObjetoControlado
                    Case DrataLor.Estructuras.dcTipoObjeto.Ninguno
                        vlSQL = StringDecoder.GetString(-943471334) & vlTablas & StringDecoder.GetString(-943475459) & vgContratoID &
                            StringDecoder.GetString(-943635283) & vlWhere

                    Case DrataLor.Estructuras.dcTipoObjeto.Contratos, DrataLor.Estructuras.dcTipoObjeto.ItemsContrato, DrataLor.Estructuras.dcTipoObjeto.Facturas
                        vlSQL = StringDecoder.GetString(-943471269) & vlTablas & StringDecoder.GetString(-943475459) & vgContratoID &
                            StringDecoder.GetString(-943691163) & vgTicketIDControlado &
                            StringDecoder.GetString(-943635283) & vlWhere
                End Select

            Else
                ' No-contract branch. An empty search only restores vgTipoListadoActual from the
                ' grid Tag (unless that value is 4) and returns without running a query. Unlike
                ' the contract branch, it does not loop back to run that listing.
                vlCadenaUsuarios = AppGlobals.Functions.CadenaBuscarCliente(ocxBuscar.CadenaOriginal, True, False, False, StringDecoder.GetString(-943475222))
                If ocxBuscar.CadenaOriginal.Length = 0 Then
                    If dgvResultado.Tag IsNot Nothing AndAlso CByte(dgvResultado.Tag) <> 4 Then
                        vgTipoListadoActual = CType(CByte(dgvResultado.Tag), DrataLor.Estructuras.grTipoFiltro)
                    End If
                    dgvResultado.ResumeLayout()
                    Exit Sub
                End If

                vlWhere = StringDecoder.GetString(-943471208) & EscaparCadenaSQL(ocxBuscar.CadenaOriginal) & StringDecoder.GetString(-943465869)
                vlTablas = StringDecoder.GetString(-943471186)
                If vlCadenaUsuarios.Length > 0 Then
                    vlWhere = vlWhere & StringDecoder.GetString(-943573812) & vlCadenaUsuarios
                End If
                vlWhere = StringDecoder.GetString(-943624331) & vlWhere & StringDecoder.GetString(-943695351)

                ' The statement includes AppGlobals.MainForm._currentPath between its fixed parts.
                vlSQL = StringDecoder.GetString(-943471118) & vlTablas & StringDecoder.GetString(-943471565) &
                    AppGlobals.MainForm._currentPath & StringDecoder.GetString(-943471528) & vlWhere
            End If
            Exit Do
        Loop

        ' Rows are cleared under a wait cursor before querying. The order text is appended last,
        ' so it follows the where clause.
        AppGlobals.SetFormCursor(Me.FindForm, True)
        dgvResultado.Rows.Clear()

        vlSQL &= vlOrden

        If vgContratoID > 0 Then
            Using vltbDatos As DataTable = AppGlobals.Connection.Consultar(vlSQL, True)

                Me.lblContador.Text = AppGlobals.Functions.Formato(vltbDatos.Rows.Count, DrataLor.Estructuras.tvTipoCampo.Numerico, 0, True, False)
                ' One grid row per result row. Only the ID goes into the first cell's Tag, and a
                ' nonzero Tag marks the row as not yet filled for CargarDatosVisibles.
                dgvResultado.RowCount = vltbDatos.Rows.Count

                vlRowIndex = 0
                For Each vlRow As DataRow In vltbDatos.Rows
                    dgvResultado.Rows(vlRowIndex).Cells(0).Tag = CLng(vlRow.Item(StringDecoder.GetString(-943717056)))

                    With dgvResultado.Rows(vlRowIndex)
                    End With

                    vlRowIndex += 1
                Next vlRow
            End Using

        Else
            ' Results are grouped by company. Each time the company ID changes, a bold header row
            ' with the company name is inserted, and from the second group on it is preceded by a
            ' blank spacer row. Example with companies A, A, B: rows are 0 header A, 1 A, 2 A, 3
            ' blank, 4 header B, 5 B, giving RowCount 3 + 1 + 2 = 6. Because vlEmpresaID starts at
            ' 0, a first row with company ID 0 gets no header.
            Dim vlEmpresaID As Long = 0

            vlEstilo = New DataGridViewCellStyle
            With vlEstilo
                ' One style object is shared by every cell of every header row.
                .Font = New Font(dgvResultado.ColumnHeadersDefaultCellStyle.Font, FontStyle.Bold)
                .BackColor = AppGlobals.ColorPalette.FondoPrincipal
                .ForeColor = AppGlobals.ColorPalette.TextoPrincipal
            End With

            Using vltbDatos As DataTable = AppGlobals.Connection.Consultar(vlSQL, True)
                lblContador.Text = AppGlobals.Functions.Formato(vltbDatos.Rows.Count, DrataLor.Estructuras.tvTipoCampo.Numerico, 0, True, False)
                dgvResultado.RowCount = vltbDatos.Rows.Count

                vlRowIndex = 0
                For Each vlRow As DataRow In vltbDatos.Rows
                    If vlEmpresaID <> CLng(vlRow.Item(StringDecoder.GetString(-943717296))) Then

                        Dim vlDifLinea As Integer
                        If vlRowIndex = 0 Then
                            vlDifLinea = 1
                        Else
                            vlDifLinea = 2
                        End If

                        ' The grid grows by the inserted rows. Since RowCount was first set to the
                        ' result count, the extra header and spacer rows keep the last data row in
                        ' range.
                        dgvResultado.RowCount += vlDifLinea
                        vlRowIndex += vlDifLinea

                        With dgvResultado.Rows(vlRowIndex - 1)

                            .Cells(StringDecoder.GetString(-943673070)).Value =
                                AppGlobals.Variables.MostrarNombreComercialEmpresa(AppGlobals.Connection, CLng(vlRow.Item(StringDecoder.GetString(-943717296))))

                            For Each vlColumnsCell As DataGridViewCell In .Cells
                                vlColumnsCell.Style = vlEstilo
                            Next

                        End With

                        vlEmpresaID = CLng(vlRow.Item(StringDecoder.GetString(-943717296)))
                    End If

                    ' Header and spacer rows never get a first-cell Tag, so CargarDatosVisibles
                    ' reads them as 0 and skips them.
                    dgvResultado.Rows(vlRowIndex).Cells(0).Tag = CLng(vlRow.Item(StringDecoder.GetString(-943717056)))

                    vlRowIndex += 1
                Next
            End Using
        End If

        AppGlobals.SetFormCursor(Me.FindForm, False)
        ' The timer defers detail loading. Its Tick calls CargarDatosVisibles for whatever rows
        ' are on screen when it fires.
        tmr.Start()

        dgvResultado.ResumeLayout()
        AppGlobals.Functions.LimpiarMemoria()
        ' Selecting row 0 gives ItemID a current row for the open and delete actions.
        If dgvResultado.Rows.Count > 0 Then dgvResultado.Rows(0).Selected = True

    End Sub

    Private Sub Tmr_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tmr.Tick
        ' While the application reports it is stopped, the method returns before stopping the
        ' timer, so it keeps ticking and tries again on the next interval.
        If AppGlobals.Connection.GeneralAplicacionDetenida Then Exit Sub

        tmr.Stop()
        Call CargarDatosVisibles(False)
    End Sub

    Private Sub dgvResultado_Scroll(ByVal sender As Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles dgvResultado.Scroll
        ' Restarting on every scroll event means details load only after scrolling pauses for a
        ' full timer interval.
        tmr.Stop()
        tmr.Start()

    End Sub

    ''' <summary>
    ''' Fills detail cells for rows whose first-cell Tag still holds an ID. That covers the
    ''' displayed range, partly visible rows included, or every row when CargarTodos is True.
    ''' Example: first displayed row 20 with 15 displayed gives rows 20 to 34. Each filled row has
    ''' its first-cell Tag set to 0 and its ID kept in the row Tag, so scrolling back does not query
    ''' it again.
    ''' </summary>
    Private Sub CargarDatosVisibles(ByVal CargarTodos As Boolean)
        If dgvResultado.RowCount = 0 Then Exit Sub

        Dim vlRowIndex As Integer = dgvResultado.FirstDisplayedScrollingRowIndex
        Dim vlRowIndexMax As Integer = dgvResultado.FirstDisplayedScrollingRowIndex + dgvResultado.DisplayedRowCount(True) - 1

        If CargarTodos Then
            vlRowIndex = 0
            vlRowIndexMax = dgvResultado.RowCount - 1
        End If

        Dim vlSQLControlados As String = StringDecoder.GetString(-943619432)

        For vlRowNormalIndex As Integer = vlRowIndex To vlRowIndexMax
            ' The ID is copied to the row Tag, because the matching loop below compares row Tags
            ' and the first-cell Tag is reset to 0 once the row is filled.
            If CLng(dgvResultado.Rows(vlRowNormalIndex).Cells(0).Tag) > 0 Then
                vlSQLControlados = vlSQLControlados & StringDecoder.GetString(-943717017) & CStr(CLng(dgvResultado.Rows(vlRowNormalIndex).Cells(0).Tag))
                dgvResultado.Rows(vlRowNormalIndex).Tag = CLng(dgvResultado.Rows(vlRowNormalIndex).Cells(0).Tag)
            End If
        Next

        ' The list starts with a separator before each ID. The leading one is replaced and closing
        ' text appended. A result equal to the fixed empty-list form means no row in range is
        ' pending, and the method returns without querying.
        vlSQLControlados = vlSQLControlados.Replace(StringDecoder.GetString(-943619339), StringDecoder.GetString(-943615553)) & StringDecoder.GetString(-943695351)

        If vlSQLControlados = StringDecoder.GetString(-943616768) Then Exit Sub

        ' Server time is used both as the query's date parameters and as the expiry reference
        ' below, so the local clock plays no part.
        Dim vlFechaServidor As Date = AppGlobals.Connection.HoraServidor()

        Using tbControlados As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943471518) & AppGlobals.Functions.FechaMySQL(vlFechaServidor, True) &
                                                                           StringDecoder.GetString(-943526535) & AppGlobals.Functions.FechaMySQL(vlFechaServidor, True) &
                                                                           StringDecoder.GetString(-943470593) & vlSQLControlados, True)

            ' Criteria IDs come only from rows where that column is not null. When none exist, a
            ' fixed fallback list is used so the next queries stay well formed. Element IDs are
            ' collected the same way, from every returned row.
            Dim vlCriterios As String = StringDecoder.GetString(-943619432)
            For Each vlRowCriterio As DataRow In tbControlados.Rows
                If Not vlRowCriterio.IsNull(StringDecoder.GetString(-943526781)) Then
                    vlCriterios = vlCriterios & StringDecoder.GetString(-943717017) & CStr(CLng(vlRowCriterio.Item(StringDecoder.GetString(-943526781))))
                End If
            Next
            vlCriterios = vlCriterios.Replace(StringDecoder.GetString(-943619339), StringDecoder.GetString(-943615553)) & StringDecoder.GetString(-943695351)
            vlCriterios = If(vlCriterios <> StringDecoder.GetString(-943616768), vlCriterios, StringDecoder.GetString(-943526751))

            Dim vlElementos As String = StringDecoder.GetString(-943619432)
            For Each vlRowElemento As DataRow In tbControlados.Rows
                vlElementos = vlElementos & StringDecoder.GetString(-943717017) & CStr(CLng(vlRowElemento.Item(StringDecoder.GetString(-943717056))))
            Next
            vlElementos = vlElementos.Replace(StringDecoder.GetString(-943619339), StringDecoder.GetString(-943615553)) & StringDecoder.GetString(-943695351)
            vlElementos = If(vlElementos <> StringDecoder.GetString(-943616768), vlElementos, StringDecoder.GetString(-943526751))

            ' The three related tables are queried once for all visible rows and then filtered in
            ' memory per row with DataTable.Select.
            Using tbLineas As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943526725) & vlCriterios & StringDecoder.GetString(-943525993), True)
                Using tbAuxiliar As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943525958) & vlElementos & StringDecoder.GetString(-943526365), True)
                    Using tbRevisiones As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943526277) & vlCriterios &
                                                                                      StringDecoder.GetString(-943527675) & vlElementos &
                                                                                      StringDecoder.GetString(-943527638), True)
                        ' Each returned row is matched to grid rows in the range by the ID held in
                        ' the row Tag. A returned row can therefore fill more than one grid row if
                        ' the same ID appears twice.
                        For Each vlRow As DataRow In tbControlados.Rows
                            For vlRowDG As Integer = vlRowIndex To vlRowIndexMax
                                If CLng(dgvResultado.Rows(vlRowDG).Tag) = CLng(vlRow.Item(StringDecoder.GetString(-943717056))) Then

                                    Dim vlFechaCaducidad As Date = Nothing
                                    Dim vlControladoID As Long = 0
                                    Dim vlFechaCierre As Boolean = False

                                    Dim vlCadenaCriterio As String = String.Empty
                                    Dim vlEstadoCaducidad As DrataLor.Estructuras.dcEstadoDocumento = DrataLor.Estructuras.dcEstadoDocumento.Ninguno
                                    Dim vlCaducidad As String = String.Empty

                                    ' The expiry date comes from the first of two date columns
                                    ' that is not null. vlFechaCierre records that a date was
                                    ' found. Without one, the state stays Ninguno, the date cell
                                    ' stays empty and the criteria cell gets a system text.
                                    If Not vlRow.IsNull(StringDecoder.GetString(-943566304)) Then

                                        vlFechaCaducidad = CDate(vlRow.Item(StringDecoder.GetString(-943566304)))
                                        vlControladoID = CLng(vlRow.Item(StringDecoder.GetString(-943526781)))
                                        vlFechaCierre = True

                                    ElseIf Not vlRow.IsNull(StringDecoder.GetString(-943566283)) Then

                                        vlFechaCaducidad = CDate(vlRow.Item(StringDecoder.GetString(-943566283)))
                                        vlControladoID = CLng(vlRow.Item(StringDecoder.GetString(-943526781)))
                                        vlFechaCierre = True
                                    End If

                                    If Not vlRow.IsNull(StringDecoder.GetString(-943689727)) And vlFechaCierre Then
                                        vlCadenaCriterio = CStr(vlRow.Item(StringDecoder.GetString(-943689727)))
                                    Else
                                        vlCadenaCriterio = AppGlobals.Variables.MostrarSistema(StringDecoder.GetString(-943710376), 31)
                                    End If

                                    If vlFechaCierre Then

                                        ' Only the date parts are compared, so a record expiring
                                        ' today counts as Vigente. For example, expiry on the 10th
                                        ' is Vigente at 18:00 on the 10th and ProcesoVencido from
                                        ' the 11th.
                                        If vlFechaCaducidad.Date >= vlFechaServidor.Date Then
                                            vlEstadoCaducidad = DrataLor.Estructuras.dcEstadoDocumento.Vigente

                                            Dim vlNumeroLinea() As DataRow = tbLineas.Select(StringDecoder.GetString(-943645482) & CStr(vlControladoID) &
                                                                                             StringDecoder.GetString(-943527530) & CStr(CLng(vlRow.Item(StringDecoder.GetString(-943592901)))))
                                            Dim vlRevisiones() As DataRow = tbRevisiones.Select(StringDecoder.GetString(-943645482) & CStr(CLng(vlRow.Item(StringDecoder.GetString(-943717056)))) &
                                                                                                StringDecoder.GetString(-943527498) & CStr(vlControladoID))

                                            ' Arrays are indexed by line number minus 1 and grow
                                            ' to the highest line number seen. Only the slot that
                                            ' triggers growth is seeded with -1; skipped slots
                                            ' stay 0. Each line adds the amounts of the revisions
                                            ' that pass the null check and subtracts its own
                                            ' value, and it stores its partial value.
                                            Dim varrayTotal() As Decimal = {}
                                            Dim varrayParcial() As Decimal = {}

                                            For Each drow As DataRow In vlNumeroLinea

                                                If varrayTotal.Length < CInt(drow.Item(StringDecoder.GetString(-943691464))) Then
                                                    ReDim Preserve varrayTotal(CInt(drow.Item(StringDecoder.GetString(-943691464))) - 1)
                                                    ReDim Preserve varrayParcial(CInt(drow.Item(StringDecoder.GetString(-943691464))) - 1)
                                                    varrayTotal(CInt(drow.Item(StringDecoder.GetString(-943691464))) - 1) = -1
                                                End If
                                                varrayParcial(CInt(drow.Item(StringDecoder.GetString(-943691464))) - 1) = CDec(drow.Item(StringDecoder.GetString(-943527464)))

                                                For Each vrow As DataRow In vlRevisiones
                                                    If Not vrow.IsNull(StringDecoder.GetString(-943524481)) Then
                                                        varrayTotal(CInt(drow.Item(StringDecoder.GetString(-943691464))) - 1) += CDec(vrow.Item(StringDecoder.GetString(-943524540)))
                                                    End If
                                                Next

                                                varrayTotal(CInt(drow.Item(StringDecoder.GetString(-943691464))) - 1) -= CDec(drow.Item(StringDecoder.GetString(-943527465)))
                                            Next

                                            For vnumero As Integer = 0 To varrayTotal.Length - 1
                                                ' A slot counts as exceeded when its total is -1 or
                                                ' positive and total + 1 is greater than the partial
                                                ' value. Trace: start -1, revisions add 10, the line
                                                ' subtracts 4, total 5; with partial 3, 5 > 0 and 6
                                                ' > 3 give ProcesoExcedido. A total of exactly 0
                                                ' never qualifies. The first qualifying slot decides
                                                ' the state.
                                                If (varrayTotal(vnumero) = -1 Or varrayTotal(vnumero) > 0) AndAlso varrayTotal(vnumero) + 1 > varrayParcial(vnumero) Then

                                                    vlEstadoCaducidad = DrataLor.Estructuras.dcEstadoDocumento.ProcesoExcedido
                                                    Exit For
                                                End If
                                            Next

                                        Else

                                            vlEstadoCaducidad = DrataLor.Estructuras.dcEstadoDocumento.ProcesoVencido
                                        End If
                                    End If

                                    vlCaducidad = AppGlobals.Variables.MostrarEstadoDocumento(vlEstadoCaducidad)

                                    With dgvResultado.Rows(vlRowDG).Cells

                                        .Item(StringDecoder.GetString(-943697091)).Value = vlRow.Item(StringDecoder.GetString(-943703114))
                                        ' The name columns go through
                                        ' LicenseManager.DecodeCipherText before display. The
                                        ' company ID is kept in the cell Tag.
                                        .Item(StringDecoder.GetString(-943673070)).Value = LicenseManager.DecodeCipherText(CStr(vlRow.Item(StringDecoder.GetString(-943673070))))
                                        .Item(StringDecoder.GetString(-943704674)).Value = vlRow.Item(StringDecoder.GetString(-943704674))

                                        .Item(StringDecoder.GetString(-943704707)).Tag = CLng(vlRow.Item(StringDecoder.GetString(-943717296)))
                                        .Item(StringDecoder.GetString(-943704707)).Value = vlRow.Item(StringDecoder.GetString(-943716409))

                                        .Item(StringDecoder.GetString(-943631203)).Value = LicenseManager.DecodeCipherText(CStr(vlRow.Item(StringDecoder.GetString(-943717029))))
                                        .Item(StringDecoder.GetString(-943572948)).Value = vlCaducidad
                                        .Item(StringDecoder.GetString(-943689727)).Value = vlCadenaCriterio

                                        .Item(StringDecoder.GetString(-943705462)).Value = vlRow.Item(StringDecoder.GetString(-943714839))

                                        ' The criteria cell's Tag holds the controlling ID when a
                                        ' date was found and 0 otherwise.
                                        If vlFechaCierre Then
                                            .Item(StringDecoder.GetString(-943584948)).Value = vlFechaCaducidad
                                            .Item(StringDecoder.GetString(-943689727)).Tag = vlControladoID
                                        Else
                                            .Item(StringDecoder.GetString(-943689727)).Tag = 0
                                        End If

                                        ' Only the state cell is coloured, with matching selection
                                        ' colours, so the colour stays visible on the selected
                                        ' row. Ninguno leaves its current style.
                                        Select Case vlEstadoCaducidad
                                            Case DrataLor.Estructuras.dcEstadoDocumento.Vigente
                                                .Item(StringDecoder.GetString(-943583533)).Style.BackColor = AppGlobals.ColorPalette.ProcesoVigente(False)
                                                .Item(StringDecoder.GetString(-943583533)).Style.SelectionBackColor = AppGlobals.ColorPalette.ProcesoVigente(False)
                                                .Item(StringDecoder.GetString(-943583533)).Style.ForeColor = System.Drawing.Color.Black
                                                .Item(StringDecoder.GetString(-943583533)).Style.SelectionForeColor = System.Drawing.Color.Black

                                            Case DrataLor.Estructuras.dcEstadoDocumento.ProcesoVencido, DrataLor.Estructuras.dcEstadoDocumento.ProcesoExcedido
                                                .Item(StringDecoder.GetString(-943583533)).Style.BackColor = AppGlobals.ColorPalette.ProcesoExcedidoVencido(False)
                                                .Item(StringDecoder.GetString(-943583533)).Style.SelectionBackColor = AppGlobals.ColorPalette.ProcesoExcedidoVencido(False)
                                                .Item(StringDecoder.GetString(-943583533)).Style.ForeColor = System.Drawing.Color.Black
                                                .Item(StringDecoder.GetString(-943583533)).Style.SelectionForeColor = System.Drawing.Color.Black

                                        End Select

                                    End With

                                    ' Marks the row as filled. ReloadAll(False) restores the ID
                                    ' from the row Tag to force a refetch.
                                    dgvResultado.Rows(vlRowDG).Cells(0).Tag = 0

                                End If
                            Next
                        Next

                    End Using
                End Using
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' Called by the record form. When it reports acceptance, SelectRowById adds a pending row for
    ''' the returned ID so the next detail load fills it.
    ''' </summary>
    Private Sub AlAceptarEmpresa(ByVal ElementoID As Long, ByVal Estado As Boolean)
        If Not Estado Then Exit Sub

        Call SelectRowById(ElementoID)
    End Sub

    ''' <summary>
    ''' Reads the selected record and assumes the query returns at least one row. If the checked
    ''' column is above zero, only an information message is shown. Otherwise the removal
    ''' confirmation runs, and when it returns 2 and a row is still selected, that grid row is
    ''' dropped without requerying.
    ''' </summary>
    Private Sub ExpedientesFicha()
        Dim vlEmpresaID As Long
        Dim vlReferencia As String
        Dim vlTexto As String

        vlEmpresaID = AppGlobals.Functions.ItemID(dgvResultado)
        If vlEmpresaID = 0 Then Exit Sub

        Using tbEmpresa As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943470877) & CStr(vlEmpresaID), True)
            If CLng(tbEmpresa.Rows(0).Item(StringDecoder.GetString(-943711212))) > 0 Then
                vlReferencia = StringDecoder.GetString(-943717423)
                vlTexto = String.Empty

                MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, vlReferencia, 2, vlTexto), MsgBoxStyle.Information, StringDecoder.GetString(-943712925))
                Exit Sub
            End If
        End Using

        vlTexto = StringDecoder.GetString(-943717423)
        vlReferencia = String.Empty

        If AppGlobals.ConfirmObjectRemoval(vgContratoID, vlEmpresaID, DrataLor.Estructuras.dcTipoObjeto.Expediente,
                                           AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, vlTexto, 1, vlReferencia),
                                           DrataLor.Estructuras.dcTipoObjeto.Expediente) = 2 AndAlso dgvResultado.SelectedRows.Count > 0 Then
            dgvResultado.Rows.Remove(dgvResultado.SelectedRows(0))
        End If

    End Sub


    ''' <summary>
    ''' Looks up a related ID from the selected record's first result row and opens the named form
    ''' with it. The form gets no callbacks, so the grid is not refreshed afterwards.
    ''' </summary>
    Private Sub FichaEmpresa()
        Dim vlEmpresaID As Long

        vlEmpresaID = AppGlobals.Functions.ItemID(dgvResultado)
        If vlEmpresaID = 0 Then Exit Sub

        Using tbEmpresa As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943669269) & CStr(vlEmpresaID), True)
            With tbEmpresa.Rows(0)
                AppGlobals.OpenFormByName(StringDecoder.GetString(-943669383), vgContratoID, CLng(.Item(StringDecoder.GetString(-943716875))), 2, 0, 0, 0,
                                          DrataLor.Estructuras.dcTipoObjeto.Ninguno, Nothing, Nothing, Nothing, Nothing, False, 0, 0, 0)
            End With
        End Using

    End Sub

    Public WriteOnly Property IndiceProcesoLineaFlujoTrabajo As Long
        Set(ByVal value As Long)
            ' Each assignment replaces the stored object with one built from the new index and the
            ' shared connection.
            lineaFlujoTrabajoControlada = New DrataLor.clsLineaFlujoTrabajo(value, AppGlobals.Connection)
        End Set
    End Property

    ''' <summary>
    ''' Any search raised by the box reruns the listing as Busqueda. Both ByRef arguments are left
    ''' unchanged.
    ''' </summary>
    Private Sub OcxBuscar_Buscar(ByRef QueryS As System.Windows.Forms.DataGridView, ByRef QueryS4 As System.Windows.Forms.ToolStrip) Handles ocxBuscar.Buscar
        FiltroListado(DrataLor.Estructuras.grTipoFiltro.Busqueda)
    End Sub


    Public Sub FocusSearch()
        ocxBuscar.DarFoco(String.Empty, False)
    End Sub


    ''' <summary>
    ''' Focus always returns to the grid, whatever PasarGrid says.
    ''' </summary>
    Private Sub OcxBuscar_QuitarFoco(ByVal PasarGrid As Boolean) Handles ocxBuscar.QuitarFoco
        Me.dgvResultado.Select()
    End Sub

    Public Sub FocusGrid()
        AppGlobals.Functions.DarFoco(Me.dgvResultado, False)
    End Sub

    ''' <summary>
    ''' With Cambio True, the current filter is requeried from scratch. Otherwise, visible rows
    ''' already filled (first-cell Tag 0) get their ID back from the row Tag, and only the displayed
    ''' range is refetched. Rows still pending keep their Tag; header rows, whose row Tag is empty,
    ''' get 0 again.
    ''' </summary>
    Public Sub ReloadAll(ByVal Cambio As Boolean)
        Dim vlRow As DataGridViewRow

        If Cambio Then
            FiltroListado(DrataLor.Estructuras.grTipoFiltro.Ninguno)
        Else
            For Each vlRow In Me.dgvResultado.Rows
                If CLng(vlRow.Cells(0).Tag) = 0 And vlRow.Visible Then
                    vlRow.Cells(0).Tag = CLng(vlRow.Tag)
                    vlRow.Tag = 0
                End If
            Next vlRow
            CargarDatosVisibles(False)
        End If
    End Sub

    Public Sub SelectRowById(ByVal RegistroID As Long)
        ' Needs a nonzero ID and the built columns, which means at least two columns.
        If RegistroID = 0 Then Exit Sub
        If dgvResultado.ColumnCount < 2 Then Exit Sub

        ' Adds an empty row at the top carrying only the ID. Its details appear when
        ' CargarDatosVisibles next covers row 0; the row is neither selected nor loaded here.
        dgvResultado.Rows.Insert(0, 1)
        dgvResultado.Rows(0).Cells(0).Tag = RegistroID

        Dim vlCell As DataGridViewCell
        ' Scrolls to the new row's first visible cell; an exception just ends the attempt.
        For Each vlCell In dgvResultado.Rows(0).Cells
            If vlCell.Visible Then
                Try
                    dgvResultado.FirstDisplayedCell = dgvResultado.Rows(0).Cells(vlCell.ColumnIndex)
                    Exit For
                Catch
                    Exit For
                End Try
            End If
        Next
    End Sub

    ''' <summary>
    ''' Same call as FocusSearch: focuses the search box with no starting character.
    ''' </summary>
    Public Sub FocusSearchOnShow()
        ocxBuscar.DarFoco(String.Empty, False)
    End Sub
End Class
