Imports DrataLor.Estructuras

Partial Public NotInheritable Class ObjectGridControl

    ''' <summary>
    ''' Object type handed in by Open. AbrirElemento passes it on unchanged to every form it opens.
    ''' </summary>
    Private objetoActual As dcTipoObjeto
    ''' <summary>
    ''' Becomes True after the first full setup in Open. While it is True, Open only reloads the
    ''' rows. ReleaseCommands sets it back to False, so the next Open rebuilds the command bar, and
    ''' a second release call does nothing.
    ''' </summary>
    Private activo As Boolean = False
    ''' <summary>
    ''' Key received in Open. It feeds the permission checks, every SQL filter and every form opened
    ''' from this grid.
    ''' </summary>
    Private consecutivoActual As Long
    ''' <summary>
    ''' Parent object type. It decides which toolbar buttons and extra columns appear, which form
    ''' AbrirElemento opens, whether the command bar is hidden, and whether the company-specific
    ''' detail columns are loaded.
    ''' </summary>
    Private objetoPadre As dcTipoObjeto
    ''' <summary>
    ''' Supplies the number of decimals used to format the quantity columns and the list price text
    ''' in CargarDetalle.
    ''' </summary>
    Private empresaActual As celEmpresa
    ''' <summary>
    ''' These three commands are created in ConfigurarVentana. CargarVacio splices their
    ''' FiltroSeleccionado fragments into its query, and ReleaseCommands disposes them. So the query
    ''' only works between those two calls.
    ''' </summary>
    Private comandoLista1 As DrataLor.ocxListaComando
    Private comandoLista2 As DrataLor.ocxListaComando
    Private comandoLista3 As DrataLor.ocxListaComando
    ''' <summary>
    ''' Last filter with a value above zero. AplicarFiltro ignores smaller values, so calling it
    ''' with such a value reruns this stored filter.
    ''' </summary>
    Private filtroActual As grTipoFiltro


    Public WorkflowLine As DrataLor.clsLineaFlujoTrabajo

    Public Sub New()
        MyBase.New()

        ' User painting with double buffering cuts flicker when the grid repaints. UpdateStyles
        ' applies the new styles before the designer controls are created.
        Me.SetStyle(ControlStyles.UserPaint Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.DoubleBuffer, True)
        Me.UpdateStyles()

        InitializeComponent()

    End Sub

    ''' <summary>
    ''' Every call stores the three arguments first, so later queries and opened forms use the
    ''' newest key and types. The toolbar, columns and command bar are built only on the first call
    ''' or when Inicio is True. Later calls just rerun the stored filter.
    ''' </summary>
    Public Sub Open(ByVal Inicio As Boolean, ByVal Consecutivo As Long, ByVal ObjetoSuperior As dcTipoObjeto, ByVal Objeto As DrataLor.Estructuras.dcTipoObjeto)
        objetoActual = Objeto
        objetoPadre = ObjetoSuperior
        consecutivoActual = Consecutivo

        If Inicio Or Not activo Then

            ' Window options are loaded before ConfigurarVentana, under the constant Nombre key
            ' that the toolbar and column helpers also use.
            AppGlobals.Languages.CargarOpcionesVentana(Me, 2, Nombre, False, True, Nothing, True, Nothing)

            ConfigurarVentana()
            activo = True

            AplicarFiltro(grTipoFiltro.Todos)

            AppGlobals.RegisterControlTracker(Me, StringDecoder.GetString(-943667116))
        Else

            ' Reruns whatever filter is stored in filtroActual, without changing it.
            AplicarFiltro(grTipoFiltro.Ninguno)

        End If
    End Sub

    Public ReadOnly Property ElementoSeleccionado() As Long
        Get
            Return 0
        End Get
    End Property
    ''' <summary>
    ''' Constant key shared by the language lookups, the toolbar and column helpers, and the command
    ''' bar context. Changing it changes all of those lookups together.
    ''' </summary>
    Public ReadOnly Property Nombre() As String
        Get
            Return "Lista"
        End Get
    End Property


#Region "Ventana"


    ''' <summary>
    ''' The toolbar is built only while it is empty, and the columns only while the grid has exactly
    ''' one column. The command bar, however, is started and given its three commands on every call.
    ''' Open limits the calls to first setup or to a restart after ReleaseCommands.
    ''' </summary>
    Private Sub ConfigurarVentana()

        Dim MBarra As ToolStrip

        If CommandToolStrip.Items.Count = 0 Then

            ' Each helper works on the local MBarra and the result is assigned back to
            ' CommandToolStrip. The same three-step pattern repeats for every toolbar item below.
            MBarra = CommandToolStrip
            AppGlobals.AddToolStripSeparator(MBarra, StringDecoder.GetString(-943682002), String.Empty)
            CommandToolStrip = MBarra

            ' The "Aceptar" button only exists with the "lista" permission. BarraComando_Click
            ' dispatches on item names using these same strings, so the text here and the Case
            ' labels must stay in step.
            If LicenseManager.HasPermission("lista", consecutivoActual) Then
                Dim MEntidad As String = String.Empty

                MBarra = CommandToolStrip
                AppGlobals.AddToolStripButton(MEntidad, MBarra, "Aceptar", 1, "Aceptar", String.Empty, 0, New EventHandler(AddressOf BarraComando_Click), String.Empty, 1)
                CommandToolStrip = MBarra

            End If

            Dim MNombre As String = String.Empty

            MBarra = CommandToolStrip
            AppGlobals.AddToolStripButton(MNombre, MBarra, "Mostrar todos", 2, "Filter.ico", String.Empty, 0, New EventHandler(AddressOf BarraComando_Click), String.Empty, 1)
            CommandToolStrip = MBarra

            If LicenseManager.HasPermission("objetos_asignacion", consecutivoActual) Then

                Dim MEntidad As String = String.Empty
                MBarra = CommandToolStrip
                AppGlobals.AddToolStripButton(MEntidad, MBarra, "Mostrar seleccionados", 3, "Mostrar seleccionados", String.Empty, 0, New EventHandler(AddressOf BarraComando_Click), String.Empty, 1)
                CommandToolStrip = MBarra

            End If

            ' The maintenance section appears only when the parent is a company or a product and
            ' the user holds the "listas" permission.
            Select Case objetoPadre
                Case dcTipoObjeto.Empresa, dcTipoObjeto.Producto

                    If LicenseManager.HasPermission("listas", consecutivoActual) Then

                        MBarra = CommandToolStrip
                        AppGlobals.AddToolStripSeparator(MBarra, "Mantenimiento de listas.", String.Empty)
                        CommandToolStrip = MBarra

                        MBarra = CommandToolStrip
                        AppGlobals.AddToolStripButton(Nombre, MBarra, "Mantenimiento", 1, "Mantenimiento", String.Empty, 0, New EventHandler(AddressOf BarraComando_Click), String.Empty, 1)
                        CommandToolStrip = MBarra

                    End If

            End Select

            ' The price-entry button is added only for a company parent, in addition to any
            ' maintenance button above.
            If objetoPadre = dcTipoObjeto.Empresa Then

                If LicenseManager.HasPermission("precios_listas", consecutivoActual) Then

                    MBarra = CommandToolStrip
                    AppGlobals.AddToolStripSeparator(MBarra, "Manejar precios de listas en la captura de partidas.", String.Empty)
                    CommandToolStrip = MBarra

                    MBarra = CommandToolStrip
                    AppGlobals.AddToolStripButton(Nombre, MBarra, "Precios en partida", 3, String.Empty, String.Empty, 0, New EventHandler(AddressOf BarraComando_Click), String.Empty, 1)
                    CommandToolStrip = MBarra

                End If

            End If

            MBarra = CommandToolStrip
            AppGlobals.AddToolStripSeparator(MBarra, "Indicar el formato en las vistas de captura.", String.Empty)
            CommandToolStrip = MBarra

            MBarra = CommandToolStrip
            AppGlobals.AddToolStripButton(String.Empty, MBarra, StringDecoder.GetString(-943481311), 13, StringDecoder.GetString(-943481311), String.Empty, 0, New EventHandler(AddressOf BarraComando_Click), String.Empty, 1)
            CommandToolStrip = MBarra

            MBarra = CommandToolStrip
            AppGlobals.AddToolStripButton(String.Empty, MBarra, StringDecoder.GetString(-943485207), 37, StringDecoder.GetString(-943485207), String.Empty, 0, New EventHandler(AddressOf BarraComando_Click), String.Empty, 1)
            CommandToolStrip = MBarra

            MBarra = CommandToolStrip
            AppGlobals.AddToolStripButton(String.Empty, MBarra, StringDecoder.GetString(-943648226), 15, StringDecoder.GetString(-943648226), String.Empty, 0, New EventHandler(AddressOf BarraComando_Click), String.Empty, 1)
            CommandToolStrip = MBarra

            MBarra = CommandToolStrip
            AppGlobals.AddToolStripSeparator(MBarra, "Datos en la vista de captura.", String.Empty)
            CommandToolStrip = MBarra

            ' Report items are wired to the same click handler, so their names are matched by the
            ' copy and print cases in BarraComando_Click.
            AppGlobals.AddReportMenuItems(CommandToolStrip, New EventHandler(AddressOf BarraComando_Click), String.Empty)

            MBarra = CommandToolStrip
            AppGlobals.AddToolStripButton(String.Empty, MBarra, StringDecoder.GetString(-943657894), 31, StringDecoder.GetString(-943657894), String.Empty, 0, New EventHandler(AddressOf BarraComando_Click), String.Empty, 1)
            CommandToolStrip = MBarra

        End If

        ' Exactly one column means the grid has not been built yet. The placeholder column is
        ' cleared so that column 0 becomes the key column whose cell Tag carries the row's list
        ' id.
        If RecordGrid.ColumnCount = 1 Then

            RecordGrid.Columns.Clear()

            RecordGrid.SuspendLayout()

            AppGlobals.AddGridColumn(Nombre, RecordGrid, StringDecoder.GetString(-943692747), 1, 150, DataGridViewContentAlignment.BottomLeft, tvTipoCampo.StrMemo, 0, String.Empty)

            ' The description header text comes from the parent object type.
            AppGlobals.AddGridColumn(Nombre, RecordGrid, "Descripción", 0, 300, DataGridViewContentAlignment.BottomLeft, tvTipoCampo.StrMemo, 0, AppGlobals.Variables.MostrarTipoObjeto(objetoPadre))

            Select Case objetoPadre

                Case dcTipoObjeto.Empresa

                    ' For a company parent, one extra column is added per list linked to that
                    ' company. Each is named "Cliente" plus the list field. CargarDetalle later
                    ' looks columns up with the same prefix, so the two names must match.
                    Using MDatos As DataTable = AppGlobals.Connection.Consultar("select listas.Consecutivo as ListaCveLis, listas.Nombre as ListaNombre from listas_empresa inner join listas on listas_empresa.Lista = listas.Consecutivo where listas_empresa.Empresa = " & consecutivoActual & " order by Listas.consecutivo", True)
                        For Each MRegistro As DataRow In MDatos.Rows

                            AppGlobals.AddGridColumn(Nombre, RecordGrid, "Cliente" & CStr(MRegistro(StringDecoder.GetString(-943717056))), 0, 80, DataGridViewContentAlignment.BottomRight, tvTipoCampo.StrMemo, empresaActual.DecimalCantidades, AppGlobals.Languages.MensajePantallaReferencia(Nombre, StringDecoder.GetString(-943671930), 10, String.Empty) & StringDecoder.GetString(-943711179) & CStr(MRegistro(StringDecoder.GetString(-943716409))))

                        Next
                    End Using
                    ' The two percentage columns exist only for a company parent. CargarDetalle
                    ' writes into them when it fills company rows.
                    AppGlobals.AddGridColumn(Nombre, RecordGrid, "Porcentaje_interes", 12, 80, DataGridViewContentAlignment.BottomRight, tvTipoCampo.Decimal, empresaActual.DecimalCantidades, String.Empty)
                    AppGlobals.AddGridColumn(Nombre, RecordGrid, "Porcentaje_Descuento", 11, 80, DataGridViewContentAlignment.BottomRight, tvTipoCampo.Decimal, empresaActual.DecimalCantidades, String.Empty)

            End Select

            RecordGrid.ResumeLayout()
            RecordGrid.Refresh()

        End If

        With CommandBar
            ' Command context key is Nombre followed by the parent's numeric value. For example, a
            ' parent value of 5 gives "Lista5".
            .Iniciar(My.Application.Info, consecutivoActual, Nombre, Me, Nothing)

            ' Each command gets HabilitarControl as its callback, which lets the command bar
            ' enable or disable this whole control.
            comandoLista1 = .AgregarComando(AddressOf HabilitarControl, StringDecoder.GetString(-943622084), 1, 40, "Modificar.ico", True, Nothing, 120, Nombre & CInt(objetoPadre), False)
            comandoLista2 = .AgregarComando(AddressOf HabilitarControl, StringDecoder.GetString(-943667858), 2, 40, "Borrar.ico", True, Nothing, 100, Nombre & CInt(objetoPadre), False)
            comandoLista3 = .AgregarComando(AddressOf HabilitarControl, StringDecoder.GetString(-943578991), 3, 40, "Mover.ico", True, Nothing, 100, Nombre & CInt(objetoPadre), False)
        End With

        ' A client parent keeps the commands but hides the bar itself.
        If objetoPadre = dcTipoObjeto.Cliente Then
            CommandBar.Hide()
        End If

        SearchBox.Cargar(False)

        BottomPanel.BackColor = AppGlobals.ColorPalette.FondoEstado

    End Sub


#End Region

#Region "Comandos"

    Private Sub BarraComando_Click(ByVal sender As Object, ByVal e As System.EventArgs)

        ' The sender must be a ToolStripItem. Every button and report item above is wired to this
        ' handler, and the case is chosen by the item's Name.
        Select Case CType(sender, ToolStripItem).Name
            ' True makes AbrirElemento use id 0 instead of the selected row, so the form opens
            ' without an existing item.
            Case "Aceptar" : AbrirElemento(True)
            ' Despite its caption, this button opens the form for the selected row. The next one
            ' removes the selected row after confirmation.
            Case "Mostrar todos" : AbrirElemento(False)
            Case "Mostrar seleccionados" : QuitarElemento()
            Case StringDecoder.GetString(-943481311) : AplicarFiltro(grTipoFiltro.Sinfiltro)
            Case "Mantenimiento"
                ' An already open maintenance form is brought up again. Only when none exists is a
                ' new instance opened, with ElementoGuardado as its save callback.
                If AppGlobals.ShowExistingForm(0, StringDecoder.GetString(-943655001), consecutivoActual, CInt(objetoPadre)) Is Nothing Then
                    AppGlobals.OpenFormInstance(0, StringDecoder.GetString(-943655001), consecutivoActual, CInt(objetoPadre), CInt(objetoPadre), 0, 0, 0, dcTipoObjeto.Ninguno, Nothing, Nothing, AddressOf ElementoGuardado, Nothing, False, 0, 0, 0)
                End If

            ' Details are loaded for every row first, so the copy holds complete values. The sum
            ' row is added just for the copy and removed right after. LineaSuma(False) drops the
            ' last row, so it must follow the True call.
            Case StringDecoder.GetString(-943617441)
                CargarDetalle(True)
                LineaSuma(True)
                AppGlobals.Functions.CopiarListado(RecordGrid, True, True)
                LineaSuma(False)

            ' These two copy variants take the grid as it is, without loading all details or
            ' adding a sum row.
            Case StringDecoder.GetString(-943617426) : AppGlobals.Functions.CopiarListado(RecordGrid, False, False)
            Case StringDecoder.GetString(-943617411) : AppGlobals.Functions.CopiarListado(RecordGrid, False, True)

            ' Printing follows the same order as the full copy: load all details, append the sum
            ' row, print or preview, then drop the sum row.
            Case StringDecoder.GetString(-943657894)

                Dim Columnas As String() = {StringDecoder.GetString(-943686942)}
                Dim ColumnasEncabezados As String() = {}

                CargarDetalle(True)
                LineaSuma(True)
                Using objFormatoColumnas As New GridPrinter(RecordGrid, StringDecoder.GetString(-943487801), consecutivoActual, True, Columnas, ColumnasEncabezados, False)
                    objFormatoColumnas.PrintOrPreview(Nothing, Me.FindForm)
                End Using
                LineaSuma(False)

            Case StringDecoder.GetString(-943485207) : AplicarFiltro(grTipoFiltro.Vacio)
            Case "Precios en partida" : AppGlobals.OpenFormByName("clave_estatus", consecutivoActual, 0, 0, 0, 0, 0, dcTipoObjeto.Ninguno, Nothing, Nothing, Nothing, Nothing, False, 0, 0, 0)
            ' True makes ResetRowTags rerun the stored filter, which reloads the whole list from
            ' the database.
            Case StringDecoder.GetString(-943648226) : ResetRowTags(True)

        End Select
    End Sub

    Private Sub RecordGrid_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles RecordGrid.CellDoubleClick
        With e
            ' A row index below zero means a header was double-clicked, so nothing opens.
            If .RowIndex < 0 Then
                Exit Sub
            Else
                AbrirElemento(False)
            End If
        End With
    End Sub

    Private Sub RecordGrid_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles RecordGrid.KeyDown
        With e
            Select Case .KeyCode
                Case Keys.Enter
                    AbrirElemento(False)
                    ' Suppressing the key stops the grid from also moving to the next row after
                    ' the form is opened.
                    e.SuppressKeyPress = True
            End Select
        End With

    End Sub

    ''' <summary>
    ''' True opens with id 0. False uses the selected row's id and gives up when that is 0. Company,
    ''' product and payable-classifier parents open "lista", a list parent opens "producto_lista", a
    ''' client parent opens "lista_cliente", and any other parent opens nothing. Every opened form
    ''' receives ElementoGuardado and Navegar as callbacks.
    ''' </summary>
    Private Sub AbrirElemento(ByVal sender As Boolean)
        Dim MItemID As Long
        If sender Then
            MItemID = 0
        Else
            MItemID = AppGlobals.Functions.ItemID(RecordGrid)
            If MItemID = 0 Then Exit Sub
        End If
        Select Case objetoPadre
            Case dcTipoObjeto.Empresa : AppGlobals.OpenFormByName("lista", consecutivoActual, MItemID, CInt(objetoPadre), 0, 0, 0, objetoActual, Nothing, Nothing, AddressOf ElementoGuardado, AddressOf Navegar, False, 0, 0, 0)
            Case dcTipoObjeto.Producto : AppGlobals.OpenFormByName("lista", consecutivoActual, MItemID, CInt(objetoPadre), 0, 0, 0, objetoActual, Nothing, Nothing, AddressOf ElementoGuardado, AddressOf Navegar, False, 0, 0, 0)
            Case dcTipoObjeto.ClasificadorCXP : AppGlobals.OpenFormByName("lista", consecutivoActual, MItemID, CInt(objetoPadre), 0, 0, 0, objetoActual, Nothing, Nothing, AddressOf ElementoGuardado, AddressOf Navegar, False, 0, 0, 0)
            Case dcTipoObjeto.Lista : AppGlobals.OpenFormByName("producto_lista", consecutivoActual, MItemID, CInt(objetoPadre), 0, 0, 0, objetoActual, Nothing, Nothing, AddressOf ElementoGuardado, AddressOf Navegar, False, 0, 0, 0)
            Case dcTipoObjeto.Cliente : AppGlobals.OpenFormByName("lista_cliente", consecutivoActual, MItemID, CInt(objetoPadre), 0, 0, 0, objetoActual, Nothing, Nothing, AddressOf ElementoGuardado, AddressOf Navegar, False, 0, 0, 0)
        End Select
    End Sub

    ''' <summary>
    ''' Callback from an opened form asking to move through the grid. 1 means previous and 2 means
    ''' next; any other value reopens the current row. Cancel starts as True so every early exit
    ''' reports failure, and it becomes False only after the move and reopen. For example, on row 0
    ''' with 1, or on the last of 5 rows (index 4) with 2, it exits cancelled.
    ''' </summary>
    Private Sub Navegar(ByVal sender As Byte, ByRef Cancel As Boolean)
        Cancel = True
        Dim MActual As Integer

        With RecordGrid
            If .SelectedRows.Count = 0 Then Exit Sub
            MActual = .SelectedRows(0).Index
            Select Case sender
                Case 1
                    If MActual - 1 < 0 Then Exit Sub
                    MActual = MActual - 1
                Case 2
                    If MActual + 1 > .RowCount - 1 Then Exit Sub
                    MActual = MActual + 1
            End Select

            .SelectedRows(0).Selected = False
            .Rows(MActual).Selected = True

            ' The grid scrolls to the first visible cell of the new row. If setting
            ' FirstDisplayedCell throws, the scroll is simply skipped.
            For Each MColumnaVisible As DataGridViewCell In .Rows(MActual).Cells
                If MColumnaVisible.Visible Then
                    Try
                        .FirstDisplayedCell = .Rows(MActual).Cells(MColumnaVisible.ColumnIndex)
                        Exit For
                    Catch
                        Exit For
                    End Try
                End If
            Next

        End With
        ' Reopens the form for the newly selected row through the normal path.
        AbrirElemento(False)

        Cancel = False
    End Sub

    Public Sub ReleaseCommands()

        ' Without this guard, a second call would dispose commands that have already been
        ' released.
        If Not activo Then Exit Sub

        activo = False

        comandoLista1.Dispose()
        comandoLista2.Dispose()
        comandoLista3.Dispose()

        comandoLista1 = Nothing
        comandoLista2 = Nothing
        comandoLista3 = Nothing

        ' Clearing the rows leaves the grid empty until Open reconfigures it and a filter runs
        ' again.
        RecordGrid.Rows.Clear()

    End Sub

    ''' <summary>
    ''' Serves the empty filter. It builds its own query from the three command bar filter fragments
    ''' plus the company join, fills only the ids, and leaves the detail values to the refresh
    ''' timer.
    ''' </summary>
    Private Sub CargarVacio()

        OcultarPaneles(False)

        Dim finalSQL As String = "select Consecutivo from listas"
        ' With a parent type above zero, the company link is left-joined on the current key. The
        ' Replace then strips the leading select, leaving only the join fragment and the suffix to
        ' splice into the larger query.
        If objetoPadre > 0 Then
            finalSQL &= vbCrLf & "left join Listas_Empresa on listas.consecutivo = listas_empresa.lista and listas_empresa.Empresa = " & consecutivoActual

        End If
        finalSQL = finalSQL.Replace("select Consecutivo from listas", String.Empty) & StringDecoder.GetString(-943695351)

        SearchBox.Borrar(String.Empty)


        RecordGrid.SuspendLayout()
        RecordGrid.Rows.Clear()

        RecordGrid.Rows.Clear()

        ' The wait cursor is shown on the active main window, when there is one, for the length of
        ' the query.
        Dim MForm As Form = AppGlobals.MainForm.VentanaActiva

        If MForm IsNot Nothing Then MForm.UseWaitCursor = True

        Using Tabla As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943464874) & comandoLista1.FiltroSeleccionado(StringDecoder.GetString(-943464750)) & comandoLista2.FiltroSeleccionado(StringDecoder.GetString(-943464722)) & comandoLista3.FiltroSeleccionado(StringDecoder.GetString(-943464710)) & StringDecoder.GetString(-943561419) & consecutivoActual & StringDecoder.GetString(-943464714) & finalSQL & StringDecoder.GetString(-943466184), True)
            ' Setting RowCount creates empty rows in one step. Each row's first cell Tag then
            ' receives its list id, in query order.
            RecordGrid.RowCount = Tabla.Rows.Count
            CountLabel.Text = AppGlobals.Functions.Formato(Tabla.Rows.Count, tvTipoCampo.Decimal, 0, True, False)
            Dim MRegistroFila As Integer = 0
            For Each MRow As DataRow In Tabla.Rows
                RecordGrid.Rows(MRegistroFila).Cells(0).Tag = CLng(MRow.Item(StringDecoder.GetString(-943717056)))
                MRegistroFila = MRegistroFila + 1
            Next
        End Using

        If MForm IsNot Nothing Then MForm.UseWaitCursor = False

        ' Details are not loaded here. The timer tick later fills the rows that are visible at
        ' that moment.
        RefreshTimer.Start()

        RecordGrid.ResumeLayout()

        AppGlobals.Functions.LimpiarMemoria()

        AppGlobals.Functions.DarFoco(RecordGrid, False)

    End Sub

    Private Sub AplicarFiltro(ByVal Filtro As grTipoFiltro)
        ' A filter value that is not above zero keeps the stored filter. The grid Tag remembers
        ' the last filter other than a search, so an emptied search box can fall back to it.
        If Filtro > 0 Then filtroActual = Filtro
        If filtroActual <> grTipoFiltro.Buscando Then RecordGrid.Tag = filtroActual
        Dim Tabla As DataTable

        Dim MDatos As String = String.Empty
        Dim MConsulta As String = "select Consecutivo from listas"
        Dim MUnion As String = String.Empty
        ' The join fragment is built the same way as in CargarVacio. MUnion keeps the bare join
        ' for the search query, while MConsulta holds the join plus suffix for the no-filter
        ' query.
        If objetoPadre > 0 Then
            MUnion = vbCrLf & "left join Listas_Empresa on listas.consecutivo = listas_empresa.lista and listas_empresa.Empresa = " & consecutivoActual
            MConsulta &= MUnion
        End If

        MConsulta = MConsulta.Replace("select Consecutivo from listas", String.Empty) & StringDecoder.GetString(-943695351)

        RecordGrid.SuspendLayout()

        RecordGrid.Rows.Clear()

PowerGoTo:
        Select Case filtroActual
            Case grTipoFiltro.Todos

                RecordGrid.ResumeLayout()

                Exit Sub

            Case grTipoFiltro.Buscando

                ' When the search box is emptied, the filter stored in the grid Tag is restored
                ' and the selection runs again. For example, after a no-filter list, clearing a
                ' search reruns the no-filter query. If no such filter is stored, the grid stays
                ' empty.
                If SearchBox.CadenaOriginal.Length = 0 Then

                    If RecordGrid.Tag IsNot Nothing AndAlso CType(RecordGrid.Tag, Byte) <> grTipoFiltro.Buscando Then
                        filtroActual = CType(RecordGrid.Tag, Byte)
                        GoTo PowerGoTo
                    End If

                    RecordGrid.ResumeLayout()

                    Exit Sub

                Else

                    ' An empty search condition from the helper ends the search with an empty
                    ' grid.
                    Dim MLocaliza As String = AppGlobals.Functions.CadenaBuscarProducto(SearchBox.CadenaOriginal)

                    Dim Localizaanteriorf As String = SearchBox.CadenaOriginal

                    If MLocaliza.Length = 0 Then RecordGrid.ResumeLayout() : Exit Sub

                    ' The search text is trimmed and upper-cased, backslashes are doubled and
                    ' quotes are doubled, so it fits inside the LIKE pattern literal.
                    MDatos = "Select Consecutivo from listas" & MUnion & " where ITEM_TIPO = " & consecutivoActual & " and (" & MLocaliza & ") and CADENA_BUSCAR like '%" & Localizaanteriorf.ToUpper.Trim.Replace("\", "\\").Replace("'", "''") & "%'" & StringDecoder.GetString(-943695351) & StringDecoder.GetString(-943466022)

                End If

            Case grTipoFiltro.Sinfiltro

                MDatos = "Select Consecutivo from listas where ITEM_TIPO = " & consecutivoActual & StringDecoder.GetString(-943466493) & MConsulta & StringDecoder.GetString(-943635283)
                SearchBox.Borrar(String.Empty)

            Case grTipoFiltro.Vacio

                SearchBox.Borrar(String.Empty)

                ' CargarVacio runs its own query, count and timer, so this branch returns instead
                ' of reaching the shared query below.
                CargarVacio()

                RecordGrid.ResumeLayout()

                Exit Sub


        End Select

        RecordGrid.Rows.Clear()

        ' The Finally block disposes the table and restores the cursor even if filling the grid
        ' throws.
        AppGlobals.SetFormCursor(Me.FindForm, True)
        Tabla = AppGlobals.Connection.Consultar(MDatos, True)

        Try
            CountLabel.Text = AppGlobals.Functions.Formato(Tabla.Rows.Count, tvTipoCampo.Decimal, 0, True, False)
            ' Only the ids go into the first cell Tags here. Detail columns are filled later by
            ' CargarDetalle through the timer.
            RecordGrid.RowCount = Tabla.Rows.Count
            Dim ContadorRegistros As Integer = 0
            For Each MRow As DataRow In Tabla.Rows
                RecordGrid.Rows(ContadorRegistros).Cells(0).Tag = CLng(MRow.Item(StringDecoder.GetString(-943717056)))
                ContadorRegistros = ContadorRegistros + 1
            Next
        Finally
            If Tabla IsNot Nothing Then Tabla.Dispose()
            AppGlobals.SetFormCursor(Me.FindForm, False)
        End Try
        RefreshTimer.Start()
        RecordGrid.ResumeLayout()
        AppGlobals.Functions.LimpiarMemoria()

    End Sub

    Private Sub RefreshTimer_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles RefreshTimer.Tick

        ' While the application is halted, the timer is left running, so the load is retried on a
        ' later tick.
        If AppGlobals.Connection.GeneralAplicacionDetenida Then Exit Sub
        ' Stopping first makes the timer one-shot, so each start produces a single detail load for
        ' the visible rows.
        RefreshTimer.Stop()
        CargarDetalle(False)

    End Sub

    Private Sub RecordGrid_Scroll(ByVal sender As Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles RecordGrid.Scroll

        ' Restarting on every scroll delays the detail load until scrolling pauses for one timer
        ' interval.
        RefreshTimer.Stop()
        RefreshTimer.Start()

    End Sub

    Private Sub CargarDetalle(ByVal Todos As Boolean)

        If RecordGrid.RowCount = 0 Then Exit Sub

        Dim MCadenaColumnaObjetos As String
        Dim MRegistro As DataRow
        Dim MRegistroLista As DataRow
        Dim MColumnasRenglon As DataGridViewCellCollection

        Dim MInicio As Integer = RecordGrid.FirstDisplayedScrollingRowIndex
        ' Range of the displayed rows. For example, a first displayed row of 20 with 15 rows shown
        ' gives rows 20 to 34.
        Dim MFinal As Integer = RecordGrid.FirstDisplayedScrollingRowIndex + RecordGrid.DisplayedRowCount(True) - 1
        If Todos Then
            MInicio = 0
            MFinal = RecordGrid.RowCount - 1
        End If
        ' The sentinel lets every id be appended with a leading comma. The Replace then removes
        ' the sentinel and its comma. For example, ids 7 and 9 give "'&Misc',7,9", which becomes
        ' "7,9" before the suffix is added.
        MCadenaColumnaObjetos = "'&Misc'"

        For MContador As Integer = MInicio To MFinal
            If CLng(RecordGrid.Rows(MContador).Cells(0).Tag) > 0 Then
                MCadenaColumnaObjetos = MCadenaColumnaObjetos & "," & CLng(RecordGrid.Rows(MContador).Cells(0).Tag)
                RecordGrid.Rows(MContador).Tag = CLng(RecordGrid.Rows(MContador).Cells(0).Tag)
            End If
        Next
        MCadenaColumnaObjetos = MCadenaColumnaObjetos.Replace("'&Misc',", "") & StringDecoder.GetString(-943695351)


        If MCadenaColumnaObjetos = "" Then Exit Sub

        If Todos Then

            Me.UseWaitCursor = True
            ' Full loads show progress in steps of 200 rows (1000 rows give 5 steps) and disable
            ' the form until the load finishes.
            AppGlobals.Functions.IniciarProgreso(1, True, CInt(Int(RecordGrid.Rows.Count / 200)), Me.FindForm)
            Me.FindForm.Enabled = False

        End If

        Dim lista_empresa As String = String.Empty
        Dim lista_empresa_consulta() As String = {}
        Dim lista_empresa_columna() As String = {}

        If objetoPadre = dcTipoObjeto.Empresa Then
            ' For a company parent, each linked list whose "Cliente" column exists in the grid
            ' adds two aliased fragments to the select list. The grid column name and the matching
            ' result column name are stored at the same index in two parallel arrays, which the
            ' fill loop reads pair by pair.
            Using MTablaListaEmpresa As DataTable = AppGlobals.Connection.Consultar("Select Lista, listas.CLAVE_EXTRA_LISTA as ListaCveExtra,concat('Cliente', listas.CLAVE_EXTRA_LISTA) as Columna from listas_empresa inner join listas on listas_empresa.lista = listas.consecutivo where Empresa = " & consecutivoActual & " and ITEM_TIPO = 1 ", True)
                For Each MRegistroLista In MTablaListaEmpresa.Rows
                    If RecordGrid.Columns.Contains("Cliente" & CStr(MRegistroLista(StringDecoder.GetString(-943717056)))) Then
                        Dim MAliasOrigen As String = StringDecoder.GetString(-943467350) & CStr(MRegistroLista(StringDecoder.GetString(-943717056)))
                        Dim MAliasDestino As String = StringDecoder.GetString(-943467355) & CStr(MRegistroLista(StringDecoder.GetString(-943717056)))
                        Dim MColumnaLista As String = "Cliente" & CStr(MRegistroLista(StringDecoder.GetString(-943717056)))
                        Dim MColumnaDestino As String = StringDecoder.GetString(-943678895) & CStr(MRegistroLista(StringDecoder.GetString(-943717056)))
                        lista_empresa = lista_empresa & StringDecoder.GetString(-943467332) & MAliasOrigen & StringDecoder.GetString(-943467327) & MAliasOrigen & StringDecoder.GetString(-943467285) & MAliasOrigen & StringDecoder.GetString(-943466383) & MAliasOrigen & StringDecoder.GetString(-943466732) & CStr(MRegistroLista(StringDecoder.GetString(-943717056))) & StringDecoder.GetString(-943466718) & MColumnaLista & StringDecoder.GetString(-943466690) & MAliasDestino & StringDecoder.GetString(-943466683) & MAliasDestino & StringDecoder.GetString(-943466641) & MAliasDestino & StringDecoder.GetString(-943466362) & MAliasDestino & StringDecoder.GetString(-943466732) & CStr(MRegistroLista(StringDecoder.GetString(-943717056))) & StringDecoder.GetString(-943466718) & MColumnaDestino & StringDecoder.GetString(-943707007)
                        ReDim Preserve lista_empresa_consulta(lista_empresa_consulta.Length)
                        lista_empresa_consulta(lista_empresa_consulta.Length - 1) = MColumnaLista
                        ReDim Preserve lista_empresa_columna(lista_empresa_columna.Length)
                        lista_empresa_columna(lista_empresa_columna.Length - 1) = MColumnaDestino
                    End If
                Next
            End Using

        End If

        ' The select list starts with the fixed columns and the company fragments, and is filtered
        ' by the id list built above.
        Using Tabla As DataTable = AppGlobals.Connection.Consultar("Select Producto, " & lista_empresa & " Costo, origen, Porcentaje_interes, Porcentaje_Descuento from Listas_registros where lista = " & MCadenaColumnaObjetos, True)
            Dim MCuenta As Integer = 0
            For Each MRegistro In Tabla.Rows
                MCuenta = MCuenta + 1
                ' During a full load, the UI is pumped and the progress bar advanced every 200
                ' result records, matching the step count set above.
                If Todos AndAlso MCuenta Mod 200 = 0 Then
                    System.Windows.Forms.Application.DoEvents()
                    AppGlobals.Functions.Avanzar()
                End If

                ' Each result record is matched by id against every row in the range through the
                ' row Tag. The first cell Tag is cleared when a row is filled.
                For MFila As Integer = MInicio To MFinal
                    If CLng(RecordGrid.Rows(MFila).Tag) = CLng(MRegistro(StringDecoder.GetString(-943717056))) Then
                        MColumnasRenglon = RecordGrid.Rows(MFila).Cells

                        MColumnasRenglon("costo").Value = MRegistro(StringDecoder.GetString(-943716409))

                        MColumnasRenglon("Porcentaje_Descuento").Value = MRegistro("origen")

                        MColumnasRenglon("Porcentaje_Descuento").Tag = 1

                        If objetoPadre = dcTipoObjeto.Empresa Then
                            For MFilaListaEmpresa As Integer = 0 To lista_empresa_consulta.Length - 1
                                Dim lista_empresa_consulta_columna As String = lista_empresa_consulta(MFilaListaEmpresa)
                                Dim lista_empresa_consulta_columna_ventana As String = lista_empresa_columna(MFilaListaEmpresa)

                                Dim margenClientesDestino As Decimal = 0
                                Dim margenClientesOrigen As Decimal = 0
                                ' A null in either column counts as 0. The first value is always
                                ' shown; the second is appended after the separator only when it
                                ' is above zero. For example, 12.5 and 10 with 2 decimals give
                                ' "12.50", the separator, then "10.00", while 12.5 and 0 give just
                                ' "12.50".
                                If Not MRegistro.IsNull(lista_empresa_consulta_columna) Then
                                    margenClientesDestino = CDec(MRegistro(lista_empresa_consulta_columna))
                                End If
                                If Not MRegistro.IsNull(lista_empresa_consulta_columna_ventana) Then
                                    margenClientesOrigen = CDec(MRegistro(lista_empresa_consulta_columna_ventana))
                                End If

                                Dim MPrecioClientesFinal As String = AppGlobals.Functions.Formato(margenClientesDestino, tvTipoCampo.Decimal, empresaActual.DecimalCantidades, True, False)
                                If margenClientesOrigen > 0 Then MPrecioClientesFinal &= StringDecoder.GetString(-943711179) & AppGlobals.Functions.Formato(margenClientesOrigen, tvTipoCampo.Decimal, empresaActual.DecimalCantidades, True, False)
                                MColumnasRenglon(lista_empresa_consulta_columna).Value = MPrecioClientesFinal
                            Next

                            ' Null database values are shown as decimal zero rather than left
                            ' blank.
                            If Not MRegistro.IsNull("Porcentaje_Descuento") Then
                                MColumnasRenglon("Porcentaje_Descuento").Value = MRegistro("Porcentaje_Descuento")
                            Else
                                MColumnasRenglon("Porcentaje_Descuento").Value = 0D
                            End If

                            If Not MRegistro.IsNull(StringDecoder.GetString(-943678895)) Then
                                MColumnasRenglon(StringDecoder.GetString(-943678895)).Value = MRegistro(StringDecoder.GetString(-943678895))
                            Else
                                MColumnasRenglon(StringDecoder.GetString(-943678895)).Value = 0D
                            End If

                        End If

                        MColumnasRenglon = Nothing
                        ' Zero marks the row as loaded, so later visible-range loads skip it until
                        ' ResetRowTags restores its id.
                        RecordGrid.Rows(MFila).Cells(0).Tag = 0

                    End If
                Next
            Next
        End Using

        If Todos Then

            Me.UseWaitCursor = False
            AppGlobals.Functions.TerminarProgreso()
            Me.FindForm.Enabled = True
            Me.FindForm.Activate()

        End If


    End Sub


    Private Sub ElementoGuardado(ByVal sender As Long, ByVal e As Boolean)
        ' Only a successful save brings the saved record into view.
        If Not e Then Exit Sub
        ScrollToRecord(sender)
    End Sub

    Private Sub QuitarElemento()

        Dim MItemID As Long

        MItemID = AppGlobals.Functions.ItemID(RecordGrid)
        If MItemID = 0 Then Exit Sub

        ' Only a confirmation result of 2 removes the selected row from the grid. Any other result
        ' leaves the grid untouched.
        If AppGlobals.ConfirmObjectRemoval(consecutivoActual, MItemID, objetoPadre, AppGlobals.Languages.MensajePantallaReferencia(Nombre, "KX30", CInt(objetoPadre), String.Empty), objetoPadre) = 2 Then

            If RecordGrid.SelectedRows.Count > 0 Then
                RecordGrid.Rows.Remove(RecordGrid.SelectedRows(0))
            End If

        End If

    End Sub

    ''' <summary>
    ''' True appends a sum row and writes the totals into the last row. False removes the last row
    ''' by shrinking RowCount, so it must only follow a True call, or it drops a real row.
    ''' </summary>
    Private Sub LineaSuma(ByVal Segmento As Boolean)
        If Segmento Then
            AppGlobals.Functions.AgregarLineaSuma(RecordGrid, StringDecoder.GetString(-943692747), 2)
            AppGlobals.Functions.ProcesarColumnaSuma(RecordGrid, {}, RecordGrid.RowCount - 1, "Descripción", 0, Nothing)
        Else
            RecordGrid.RowCount -= 1
        End If


    End Sub

    Private Sub SearchBox_Buscar(ByRef sender As DataGridView, ByRef barra As ToolStrip) Handles SearchBox.Buscar
        AplicarFiltro(grTipoFiltro.Buscando)
    End Sub

    Public Sub FocusSearch()
        SearchBox.DarFoco(String.Empty, False)
    End Sub

    Private Sub SearchBox_QuitarFoco(ByVal sender As Boolean) Handles SearchBox.QuitarFoco
        RecordGrid.Select()
    End Sub

    ''' <summary>
    ''' Command bar callback that enables or disables the whole control. Once the control is
    ''' disposed, it returns without touching it.
    ''' </summary>
    Private Sub HabilitarControl(ByVal sender As Boolean)
        If Me.IsDisposed Then Exit Sub
        Me.Enabled = sender
    End Sub

    Private Sub CommandBar_BotonAplicado(ByVal sender As String) Handles CommandBar.BotonAplicado
        ' The panel is searched for among this control's direct children only. Its position comes
        ' from the command bar, based on the button name and the panel width.
        Dim MCatalogo As Control = Me.Controls.Find("PnlCommand_" & sender, False)(0)
        MCatalogo.Select()
        Dim MPosicion As Point = CommandBar.Posicion(sender, MCatalogo.Width)

        If MCatalogo IsNot Nothing Then
            MCatalogo.Location = MPosicion
            MCatalogo.Show()
            MCatalogo.BringToFront()
        End If

    End Sub
    ''' <summary>
    ''' Hides every direct child panel whose name contains the command prefix. True also clears the
    ''' command bar's last shown name, so the bar forgets which panel was open.
    ''' </summary>
    Private Sub OcultarPaneles(ByVal sender As Boolean)


        Dim Ctl As Control
        For Each Ctl In Me.Controls
            If TypeOf Ctl Is Panel Then
                If Ctl.Name.Contains("PnlCommand_") Then
                    Ctl.Hide()
                End If
            End If
        Next
        If sender Then CommandBar.UltimoMostrado = String.Empty


    End Sub

    Private Sub CommandBar_OcultarTodo() Handles CommandBar.OcultarTodo
        OcultarPaneles(False)
    End Sub

    ''' <summary>
    ''' True reruns the stored filter, reloading everything. False looks for visible rows whose
    ''' first cell Tag is 0, meaning already loaded, moves their saved id back from the row Tag, and
    ''' reloads the displayed rows. Hidden rows keep their current values.
    ''' </summary>
    Public Sub ResetRowTags(ByVal Todos As Boolean)

        If Todos Then
            AplicarFiltro(grTipoFiltro.Ninguno)
        Else

            For Each MRow As DataGridViewRow In RecordGrid.Rows

                If CLng(MRow.Cells(0).Tag) = 0 And MRow.Visible Then
                    MRow.Cells(0).Tag = CLng(MRow.Tag)
                    MRow.Tag = 0
                End If

            Next

            CargarDetalle(False)

        End If

    End Sub

    Public Sub ScrollToRecord(ByVal sender As Long)
        ' Id 0 is ignored, and so is a grid whose columns have not been built yet.
        If sender = 0 Then Exit Sub

        If RecordGrid.ColumnCount < 2 Then Exit Sub

        ' A new row holding the id is inserted at the top and scrolled into view. Its values are
        ' filled by the next CargarDetalle pass that covers it.
        RecordGrid.Rows.Insert(0, 1)
        RecordGrid.Rows(0).Cells(0).Tag = sender

        For Each MColumna As DataGridViewCell In RecordGrid.Rows(0).Cells
            If MColumna.Visible Then
                Try
                    RecordGrid.FirstDisplayedCell = RecordGrid.Rows(0).Cells(MColumna.ColumnIndex)
                    Exit For
                Catch
                    Exit For
                End Try
            End If
        Next
    End Sub

    Public Sub FocusGrid()
        AppGlobals.Functions.DarFoco(RecordGrid, False)
    End Sub

#End Region

End Class
