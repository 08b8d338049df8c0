' Shows a grid of records that belong either to a company (at_grupos) or to a parent record
' (al_sucursales), along with a toolbar, a search box, a date-range selector and pop-up command
' panels. Iniciar stores the owner ids and the type. On its first call it also sets up columns,
' buttons and helpers and runs an initial filter, and Terminar clears the grid so the next Iniciar
' sets everything up again. Filtrar runs a SQL query and stores only each row's id in the first
' cell's Tag. A debounced timer then calls CargarDetalles, which fetches and fills only the rows
' currently on screen. AbrirElemento opens rows in a form, and that form calls back into Navegar
' and AlGuardar to move the selection and add saved records.
Imports DrataLor
Imports DrataLor.Estructuras

Partial Public NotInheritable Class DocumentListControl
    Inherits System.Windows.Forms.UserControl

    Public Sub New()
        MyBase.New()

        ' Double buffering and user painting are turned on before the designer builds the child
        ' controls, which keeps the grid from flickering while it repaints during lazy loading.
        Me.SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.UserPaint Or ControlStyles.DoubleBuffer, True)
        Me.UpdateStyles()

        ' Llamada necesaria para el diseñador.
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Decides which owner id the query filters on, which toolbar buttons and columns appear, and
    ''' which initial filter Iniciar runs.
    ''' </summary>
    Private tipoObjeto As dcTipoObjeto

    ''' <summary>
    ''' Guards the one-time setup in Iniciar. Terminar resets it so a later Iniciar configures the
    ''' control again.
    ''' </summary>
    Private iniciado As Boolean = False
    Private idEmpresa As Long
    Private empresa As celEmpresa
    Private idPadre As Long
    Private lineaFlujo As clsLineaFlujoTrabajo
    ''' <summary>
    ''' Holds the active filter across calls, because Filtrar only replaces it when given a value
    ''' above zero.
    ''' </summary>
    Private tipoFiltro As grTipoFiltro

    ''' <summary>
    ''' The ids and type are assigned before the first-call setup because ConfigurarVentana and
    ''' Filtrar read tipoObjeto, idEmpresa and idPadre.
    ''' </summary>
    Public Sub Iniciar(ByVal empresaId As Long, ByVal padreId As Long, ByVal tipo As dcTipoObjeto)
        tipoObjeto = tipo
        idPadre = padreId
        idEmpresa = empresaId

        ' On the first call the window options, permissions and initial list are loaded. Every
        ' later call only refilters with the current ids.
        If Not iniciado Then
            AppGlobals.Languages.CargarOpcionesVentana(Me, 2, Nombre, False, True, Nothing, True, Nothing)

            ConfigurarVentana() 'permisos

            iniciado = True

            Select Case tipoObjeto
                Case dcTipoObjeto.at_grupos
                    Filtrar(grTipoFiltro.Todos)
                Case dcTipoObjeto.al_sucursales
                    Filtrar(grTipoFiltro.dg_sucursal_clientes)
            End Select

            AppGlobals.RegisterControlTracker(Me, StringDecoder.GetString(-943574490))
        Else
            Filtrar(grTipoFiltro.Normal)
        End If
    End Sub


    ''' <summary>
    ''' Builds the grid columns and toolbar only when they are not already built, so calling this
    ''' again after Terminar does not duplicate them. Per-type visibility and the command, date and
    ''' search helpers are applied on every call.
    ''' </summary>
    Private Sub ConfigurarVentana()

        ' Columns are rebuilt only when the grid has exactly one column. AgregarElemento relies on
        ' this, because it treats fewer than two columns as meaning the grid is not set up yet.
        If dgLista.ColumnCount = 1 Then
            dgLista.Columns.Clear()
            dgLista.SuspendLayout()

            AppGlobals.AddGridColumn(Nombre, dgLista, StringDecoder.GetString(-943706135), 1, 80, DataGridViewContentAlignment.BottomRight, tvTipoCampo.Texto, 0, String.Empty)
            AppGlobals.AddGridColumn(Nombre, dgLista, StringDecoder.GetString(-943686942), 2, 350, DataGridViewContentAlignment.BottomLeft, tvTipoCampo.Texto, 0, String.Empty)
            AppGlobals.AddGridColumn(Nombre, dgLista, StringDecoder.GetString(-943475049), 3, 150, DataGridViewContentAlignment.BottomCenter, tvTipoCampo.Fecha, 0, String.Empty)
            AppGlobals.AddGridColumn(Nombre, dgLista, StringDecoder.GetString(-943475015), 4, 150, DataGridViewContentAlignment.BottomCenter, tvTipoCampo.Fecha, 0, String.Empty)

            dgLista.ResumeLayout()
            dgLista.Refresh()
        End If

        If tsHerramientas.Items.Count = 0 Then

            AppGlobals.AddToolStripSeparator(tsHerramientas, StringDecoder.GetString(-943682002), String.Empty)

            ' The first button is added only when the license grants its permission for this
            ' company. Its name is the one Boton_Click routes to AbrirElemento(True), which opens
            ' an empty form for a new record.
            If LicenseManager.HasPermission(StringDecoder.GetString(-943472648), idEmpresa) Then
                AppGlobals.AddToolStripButton(String.Empty, tsHerramientas, StringDecoder.GetString(-943642693), 1, StringDecoder.GetString(-943642693), String.Empty, 0, AddressOf Boton_Click, String.Empty, 1)
            End If

            AppGlobals.AddToolStripButton(String.Empty, tsHerramientas, StringDecoder.GetString(-943684645), 2, StringDecoder.GetString(-943682526), String.Empty, 0, AddressOf Boton_Click, String.Empty, 1)

            ' The button that opens the related form exists only for at_grupos.
            If tipoObjeto = dcTipoObjeto.at_grupos Then
                AppGlobals.AddToolStripButton(String.Empty, tsHerramientas, StringDecoder.GetString(-943663910), 14, StringDecoder.GetString(-943663214), String.Empty, 0, AddressOf Boton_Click, String.Empty, 1)
            End If
            AppGlobals.AddToolStripSeparator(tsHerramientas, StringDecoder.GetString(-943597625), String.Empty)

            AppGlobals.AddToolStripButton(String.Empty, tsHerramientas, StringDecoder.GetString(-943481311), 13, StringDecoder.GetString(-943481311), String.Empty, 0, AddressOf Boton_Click, String.Empty, 1)
            AppGlobals.AddToolStripButton(String.Empty, tsHerramientas, StringDecoder.GetString(-943485207), 37, StringDecoder.GetString(-943485207), String.Empty, 0, AddressOf Boton_Click, String.Empty, 1)
            AppGlobals.AddToolStripButton(String.Empty, tsHerramientas, StringDecoder.GetString(-943648226), 15, StringDecoder.GetString(-943648226), String.Empty, 0, AddressOf Boton_Click, String.Empty, 1)

        End If

        ' For at_grupos the new-record button is hidden even when the permission added it. For
        ' al_sucursales the second column is hidden instead.
        Select Case tipoObjeto
            Case dcTipoObjeto.at_grupos
                AppGlobals.Functions.BotonVisible(tsHerramientas, StringDecoder.GetString(-943642693), False, True)
            Case dcTipoObjeto.al_sucursales
                dgLista.Columns.Item(StringDecoder.GetString(-943686942)).Visible = False
        End Select

        With comandos
            .Iniciar(My.Application.Info, idEmpresa, Nombre, Me, Nothing)
            .AgregarComando(StringDecoder.GetString(-943587173), 1, 120, String.Empty)
        End With

        pnlFecha.BackColor = AppGlobals.ColorPalette.FondoMarco

        ' The date selector's key combines the control name with the numeric object type, so each
        ' type keeps its own date settings.
        selFecha.Iniciar(My.Application.Info, idEmpresa, Nothing, Nombre + StringDecoder.GetString(-943716936) + CStr(tipoObjeto), False)
        selFecha.Cargar(pnlFecha)

        buscador.Cargar(False)
    End Sub

    ''' <summary>
    ''' Dispatches on the item's Name, which is the third argument given to AddToolStripButton in
    ''' ConfigurarVentana. A button whose name is not listed here does nothing.
    ''' </summary>
    Private Sub Boton_Click(ByVal sender As Object, ByVal e As EventArgs)

        Select Case DirectCast(sender, ToolStripItem).Name
            Case StringDecoder.GetString(-943642693)
                AbrirElemento(True, dcTipoObjeto.at_grupos)
            Case StringDecoder.GetString(-943684645)
                AbrirElemento(False, dcTipoObjeto.at_grupos)

            Case StringDecoder.GetString(-943481311)
                Filtrar(grTipoFiltro.dg_sucursal_clientes)
            Case StringDecoder.GetString(-943485207)
                Filtrar(grTipoFiltro.dg_responsables)

            Case StringDecoder.GetString(-943648226)
                Actualizar(True)
            Case StringDecoder.GetString(-943663910)
                AbrirRelacionado()
        End Select
    End Sub

    Private Sub dgLista_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgLista.CellDoubleClick
        With e
            ' A double-click on the column header gives a RowIndex of -1 and is ignored.
            If .RowIndex < 0 Then
                Exit Sub
            End If
        End With
        AbrirElemento(False, dcTipoObjeto.at_grupos)
    End Sub

    Private Sub dgLista_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dgLista.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                AbrirElemento(False, dcTipoObjeto.at_grupos)
                ' SuppressKeyPress stops the grid from also moving to the next row on Enter.
                e.SuppressKeyPress = True
        End Select
    End Sub

    Private Sub dgLista_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles dgLista.KeyPress
        Dim codigo As Integer = Asc(e.KeyChar)
        ' Only ASCII letters (65–90, 97–122) and digits (48–57) are forwarded to the search box as
        ' its first character. Other keys keep their normal grid behaviour.
        If (codigo >= 65 AndAlso codigo <= 90) OrElse (codigo >= 48 AndAlso codigo <= 57) OrElse (codigo >= 97 AndAlso codigo <= 122) Then
            buscador.DarFoco(CStr(e.KeyChar), False)
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' For an existing record the id comes from the selected grid row, and nothing opens when no
    ''' row gives an id. For a new record the form receives id 0. AlGuardar and Navegar are passed
    ''' to the form as callbacks.
    ''' </summary>
    Private Sub AbrirElemento(ByVal nuevo As Boolean, ByVal tipo As dcTipoObjeto)
        Dim id As Long


        If Not nuevo Then
            id = AppGlobals.Functions.ItemID(dgLista)
            If id = 0 Then
                Exit Sub
            End If
        Else
            id = 0
        End If

        AppGlobals.OpenFormInstance(idPadre, StringDecoder.GetString(-943663364), Me.idEmpresa, id, idPadre, 0, 0, 0, dcTipoObjeto.al_sucursales, Nothing, Nothing, AddressOf AlGuardar, AddressOf Navegar, False, 0, 0, 0)
    End Sub

    ''' <summary>
    ''' Called back from the opened form. Direction 1 moves to the previous row and 2 to the next.
    ''' cancelar stays True unless the selection actually moved and the record was reopened. For
    ''' example, with row 0 selected and direction 1, the sub returns with cancelar True.
    ''' </summary>
    Private Sub Navegar(ByVal direccion As Byte, ByRef cancelar As Boolean)
        cancelar = True

        If dgLista.SelectedRows.Count = 0 Then
            Exit Sub
        End If


        Dim indice As Integer = dgLista.SelectedRows(0).Index
        Select Case direccion
            Case 1
                If indice - 1 < 0 Then
                    Exit Sub
                Else
                    indice = indice - 1
                End If
            Case 2
                ' With 5 rows and row 4 selected, 4 + 1 > 4, so there is no next row and the move
                ' is cancelled.
                If indice + 1 > dgLista.RowCount - 1 Then
                    Exit Sub
                Else
                    indice = indice + 1
                End If
        End Select

        dgLista.SelectedRows(0).Selected = False
        dgLista.Rows(indice).Selected = True
        ' The grid scrolls to the first visible cell of the new row so the selection stays on
        ' screen. Any exception while setting FirstDisplayedCell just ends the loop.
        For Each celda As DataGridViewCell In dgLista.Rows(indice).Cells
            If celda.Visible Then
                Try
                    dgLista.FirstDisplayedCell = dgLista.Rows(indice).Cells(celda.ColumnIndex)
                    Exit For
                Catch
                    Exit For
                End Try
            End If
        Next

        AbrirElemento(False, dcTipoObjeto.at_grupos)

        cancelar = False
    End Sub

    ''' <summary>
    ''' Clears the rows and resets the first-call flag but keeps columns and buttons, which
    ''' ConfigurarVentana skips rebuilding.
    ''' </summary>
    Public Sub Terminar()
        If Not iniciado Then Exit Sub

        iniciado = False

        dgLista.Rows.Clear()
    End Sub


    Public ReadOnly Property ElementoSeleccionado() As Long
        Get
            Return AppGlobals.Functions.ItemID(dgLista)
        End Get
    End Property

    Public ReadOnly Property Nombre() As String
        Get
            Return StringDecoder.GetString(-943473137)
        End Get
    End Property

    ''' <summary>
    ''' Builds and runs the list query for the chosen filter, then fills the grid with ids only. A
    ''' filter value not above zero keeps the stored filter.
    ''' </summary>
    Private Sub Filtrar(ByVal filtro As grTipoFiltro)
        If filtro > 0 Then
            tipoFiltro = filtro
        End If

        ' The grid's Tag remembers the last filter that was not a search, so clearing the search
        ' text can restore it.
        If tipoFiltro <> grTipoFiltro.dg_busqueda Then dgLista.Tag = tipoFiltro

        Dim consulta As String
        Dim tabla As DataTable

        Dim filtroFecha As String = StringDecoder.GetString(-943718069)
        Dim filtroBusqueda As String = StringDecoder.GetString(-943718069)

        consulta = String.Empty
        Dim whereCliente As String = String.Empty

        Dim indice As Integer

' Jump target that lets an empty search fall back to the remembered filter and rebuild the query
' for it.
inicio:

        Select Case tipoFiltro
            Case grTipoFiltro.Todos
                dgLista.ResumeLayout()
                Exit Sub

            Case grTipoFiltro.dg_busqueda

                Dim cadenaCliente As String = AppGlobals.Functions.CadenaBuscarCliente(buscador.CadenaOriginal, True, False, False, StringDecoder.GetString(-943475222))
                If buscador.CadenaOriginal.Length = 0 Then

                    ' With empty search text, the remembered filter is reapplied. If none is
                    ' remembered, or it is itself a search, the grid is left as it is.
                    If Not (dgLista.Tag Is Nothing) AndAlso CByte(dgLista.Tag) <> grTipoFiltro.dg_busqueda Then

                        tipoFiltro = dgLista.Tag
                        GoTo inicio
                    Else
                        dgLista.ResumeLayout()
                        Exit Sub
                    End If
                End If

                Dim serie As String = String.Empty
                Dim folio As Long = 0

                AppGlobals.Functions.SerieFolio(buscador.CadenaOriginal.ToUpper(), serie, folio)
                ' Backslashes and single quotes are doubled before the series is embedded as a SQL
                ' string literal. The folio is a Long, so it is inserted as a number.
                serie = serie.Replace("\", "\\").Replace("'", "''")
                filtroBusqueda = StringDecoder.GetString(-943473134) + serie + StringDecoder.GetString(-943677003) + CStr(folio) + StringDecoder.GetString(-943695351)


                ' Searching by client text applies only to at_grupos, which also adds an extra
                ' join or condition through whereCliente.
                If tipoObjeto = dcTipoObjeto.at_grupos Then
                    whereCliente = StringDecoder.GetString(-943473115)
                    If cadenaCliente.Length > 0 Then
                        filtroBusqueda = filtroBusqueda + StringDecoder.GetString(-943573812) + cadenaCliente
                    End If
                End If

                filtroBusqueda = StringDecoder.GetString(-943624331) + filtroBusqueda + StringDecoder.GetString(-943695351)



            Case grTipoFiltro.dg_sucursal_clientes
                buscador.Borrar(String.Empty)

            Case grTipoFiltro.dg_responsables
                ' Only the responsables filter restricts by date, using the selector's start and
                ' end dates formatted for MySQL. It and the branch-client filter clear the search
                ' box so the list reflects only the filter.
                filtroFecha =
                    StringDecoder.GetString(-943475608) + AppGlobals.Functions.FechaMySQL(selFecha.FechaIni, True) + StringDecoder.GetString(-943475585) + _
                    AppGlobals.Functions.FechaMySQL(selFecha.FechaFin, True) + StringDecoder.GetString(-943718069)
                buscador.Borrar(String.Empty)
        End Select

        ' at_grupos lists are limited to the company id and al_sucursales lists to the parent id.
        ' The date and search fragments are appended in the same way to both.
        Select Case tipoObjeto
            Case dcTipoObjeto.at_grupos
                consulta = StringDecoder.GetString(-943472997) + whereCliente + StringDecoder.GetString(-943475459) + CStr(Me.idEmpresa) + StringDecoder.GetString(-943718069) + _
                    filtroFecha + filtroBusqueda + StringDecoder.GetString(-943472910)
            Case dcTipoObjeto.al_sucursales
                consulta = StringDecoder.GetString(-943474402) + whereCliente + StringDecoder.GetString(-943474295) + CStr(Me.idPadre) + StringDecoder.GetString(-943718069) + _
                    filtroFecha + filtroBusqueda + StringDecoder.GetString(-943472910)
        End Select

        'foraneas
        AppGlobals.SetFormCursor(FindForm, True)
        dgLista.Rows.Clear()

        tabla = AppGlobals.Connection.Consultar(consulta, True)
        Try
            ' Only the row count and each row's id are set here, with the id in the first cell's
            ' Tag as a sign that details are pending. Rows are filled from the bottom up, so the
            ' first table row lands in the last grid row.
            dgLista.RowCount = tabla.Rows.Count
            indice = tabla.Rows.Count - 1
            For Each fila As DataRow In tabla.Rows
                dgLista.Rows(indice).Cells(0).Tag = CLng(fila.Item(StringDecoder.GetString(-943717056)))
                indice = indice - 1
            Next

        Finally
            ' The table is disposed and the cursor restored even if reading an id fails.
            If Not tabla Is Nothing Then tabla.Dispose()
            AppGlobals.SetFormCursor(FindForm, False)
        End Try

        ' Starting the timer lets CargarDetalles run after the grid has laid out, so it knows
        ' which rows are displayed.
        tmrCarga.Start()

        dgLista.ResumeLayout()
        AppGlobals.Functions.LimpiarMemoria()
    End Sub

    Private Sub tmrCarga_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tmrCarga.Tick
        ' While the application is stopped the timer is left running, so loading is retried on the
        ' next tick.
        If AppGlobals.Connection.GeneralAplicacionDetenida Then Return

        tmrCarga.Stop()
        CargarDetalles()
    End Sub

    Private Sub dgLista_Scroll(ByVal sender As Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles dgLista.Scroll
        ' Restarting the timer on every scroll means details load only after scrolling pauses.
        tmrCarga.Stop()
        tmrCarga.Start()
    End Sub

    ''' <summary>
    ''' Fills the displayed rows whose first cell still holds a pending id. It moves that id into
    ''' the row's Tag, queries all of them at once, and writes the four columns.
    ''' </summary>
    Private Sub CargarDetalles()
        If dgLista.RowCount = 0 Then Exit Sub

        Dim indice As Integer
        Dim ids As String = StringDecoder.GetString(-943619432)
        Dim tabla As DataTable

        For indice = Me.dgLista.FirstDisplayedScrollingRowIndex To Me.dgLista.FirstDisplayedScrollingRowIndex + dgLista.DisplayedRowCount(True) - 1

            ' A first-cell Tag of 0 or Nothing means the row is already loaded, so it is skipped.
            If CLng(Me.dgLista.Rows(indice).Cells(0).Tag) > 0 Then
                ids = ids + StringDecoder.GetString(-943717017) + CStr(CLng(Me.dgLista.Rows(indice).Cells(0).Tag))
                Me.dgLista.Rows(indice).Tag = CLng(Me.dgLista.Rows(indice).Cells(0).Tag)
            End If
        Next

        ids = ids.Replace(StringDecoder.GetString(-943619339), StringDecoder.GetString(-943615553)) + StringDecoder.GetString(-943695351)
        ' When no pending id was added, the list is still in its fixed empty form and no query
        ' runs.
        If ids = StringDecoder.GetString(-943616768) Then Exit Sub

        Dim fila As DataRow
        Dim renglon As Integer

        tabla = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943474276) + ids, True)
        Try

            For Each fila In tabla.Rows
                ' Each returned record is matched to its displayed row through the row Tag set
                ' above, so rows load correctly whatever order the query returns them in.
                For renglon = dgLista.FirstDisplayedScrollingRowIndex To dgLista.FirstDisplayedScrollingRowIndex + dgLista.DisplayedRowCount(True) - 1
                    If CLng(Me.dgLista.Rows(renglon).Tag) = CLng(fila.Item(StringDecoder.GetString(-943717056))) Then
                        With Me.dgLista.Rows(renglon).Cells
                            ' The first column joins a text field with a fixed suffix when a flag
                            ' field equals 1. The second column is stored encrypted and is decoded
                            ' with LicenseManager.
                            .Item(StringDecoder.GetString(-943705958)).Value = CStr(fila.Item(StringDecoder.GetString(-943715995))) & CStr(IIf(CByte(fila.Item(StringDecoder.GetString(-943703114))) = 1, StringDecoder.GetString(-943577056), String.Empty))
                            .Item(StringDecoder.GetString(-943673070)).Value = LicenseManager.DecodeCipherText(CStr(fila.Item(StringDecoder.GetString(-943673070))))
                            .Item(StringDecoder.GetString(-943475944)).Value = fila.Item(StringDecoder.GetString(-943714845))
                            .Item(StringDecoder.GetString(-943699119)).Value = fila.Item(StringDecoder.GetString(-943716328))
                        End With
                        ' Setting the first-cell Tag to 0 marks the row as loaded, so later timer
                        ' ticks skip it until Actualizar marks it pending again.
                        Me.dgLista.Rows(renglon).Cells(0).Tag = 0
                    End If
                Next
            Next

        Finally
            If tabla IsNot Nothing Then tabla.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Returns the row whose Tag equals the id. If there is none, it appends a new row, scrolls to
    ''' it and tags it with the id.
    ''' </summary>
    Private Sub BuscarFila(ByVal id As Long, ByRef fila As DataGridViewRow)
        Dim actual As DataGridViewRow

        For Each actual In Me.dgLista.Rows
            If CLng(actual.Tag) = id Then
                fila = actual
                Exit Sub
            End If
        Next

        With dgLista
            .RowCount += 1
            Me.dgLista.FirstDisplayedCell = Me.dgLista.Rows(Me.dgLista.RowCount - 1).Cells(0)

            fila = Me.dgLista.Rows(Me.dgLista.RowCount - 1)
            fila.Tag = id
        End With
    End Sub

    Public WriteOnly Property IndiceProcesoLineaFlujoTrabajo() As Long
        Set(ByVal Value As Long)
            lineaFlujo = New clsLineaFlujoTrabajo(Value, AppGlobals.Connection)
        End Set
    End Property


    Private Sub buscador_Buscar(ByRef lista As System.Windows.Forms.DataGridView, ByRef barra As System.Windows.Forms.ToolStrip) Handles buscador.Buscar
        Filtrar(grTipoFiltro.dg_busqueda)
    End Sub

    Public Sub DarFocoBuscador()
        buscador.DarFoco(String.Empty, False)
    End Sub

    Private Sub buscador_QuitarFoco(ByVal valor As Boolean) Handles buscador.QuitarFoco
        dgLista.Select()
    End Sub

    ''' <summary>
    ''' Shows the panel whose name is a fixed prefix plus the button name, at the position comandos
    ''' computes from the panel width, and brings it to the front.
    ''' </summary>
    Private Sub comandos_BotonAplicado(ByVal boton As String) Handles comandos.BotonAplicado
        Dim destino As Control
        destino = Me.Controls.Find(StringDecoder.GetString(-943599054) + boton, False)(0)
        destino.Select()
        Dim posicion As Point = comandos.Posicion(boton, destino.Width)
        If destino IsNot Nothing Then
            destino.Location = posicion
            destino.Show()
            destino.BringToFront()
        End If
    End Sub


    Private Sub comandos_OcultarTodo() Handles comandos.OcultarTodo
        OcultarPaneles(False)
    End Sub

    ''' <summary>
    ''' Hides every direct child Panel whose name contains the command-panel prefix. When limpiar is
    ''' True it also clears the last shown command.
    ''' </summary>
    Private Sub OcultarPaneles(ByVal limpiar As Boolean)
        Dim ctl As Control
        For Each ctl In Me.Controls
            If TypeOf (ctl) Is Panel Then
                If ctl.Name.Contains(StringDecoder.GetString(-943599054)) Then
                    ctl.Hide()
                End If
            End If
        Next
        If limpiar Then
            comandos.UltimoMostrado = String.Empty
        End If
    End Sub

    Public Sub DarFocoLista()
        AppGlobals.Functions.DarFoco(dgLista, False)
    End Sub

    ''' <summary>
    ''' Only newly created records are added to the grid. An edited record keeps its row, and that
    ''' row refreshes only when Actualizar reloads it.
    ''' </summary>
    Private Sub AlGuardar(ByVal id As Long, ByVal nuevo As Boolean)
        If nuevo Then
            AgregarElemento(id)
        End If
    End Sub

    Private Sub AbrirRelacionado()
        Dim id As Long = AppGlobals.Functions.ItemID(dgLista)
        If id = 0 Then
            Exit Sub
        End If

        ' Looks up the selected record's related id and opens the related form on it for
        ' at_grupos.
        Using tabla As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943717245) + CStr(id), True)
            With tabla.Rows(0)

                AppGlobals.OpenFormByName(StringDecoder.GetString(-943669383), idEmpresa, CLng(.Item(StringDecoder.GetString(-943716875))), 2, 0, 0, 0, dcTipoObjeto.at_grupos, Nothing, Nothing, Nothing, Nothing, False, 0, 0, 0)
            End With
        End Using

    End Sub

    ''' <summary>
    ''' A full update reruns Filtrar. A partial one marks every visible loaded row as pending again
    ''' by moving the row Tag back into the first cell, then reloads the rows on screen.
    ''' </summary>
    Public Sub Actualizar(ByVal completo As Boolean)
        If completo Then
            Filtrar(grTipoFiltro.Normal)
        Else
            For Each fila As DataGridViewRow In dgLista.Rows
                If CLng(fila.Cells(0).Tag) = 0 And fila.Visible Then
                    fila.Cells(0).Tag = CLng(fila.Tag)
                    fila.Tag = 0
                End If
            Next
            CargarDetalles()
        End If
    End Sub

    ''' <summary>
    ''' The new record is put at the top with only its id pending. Its columns stay empty until
    ''' CargarDetalles next covers that row, for example after a scroll or a partial Actualizar.
    ''' </summary>
    Public Sub AgregarElemento(ByVal id As Long)
        If id = 0 Then Exit Sub
        If dgLista.ColumnCount < 2 Then
            Exit Sub
        End If

        'ahora simplemente se inserta la fila, que ya existe en la BD, en el primer renglon del grid
        dgLista.Rows.Insert(0, 1)
        dgLista.Rows(0).Cells(0).Tag = id

        For Each celda As DataGridViewCell In dgLista.Rows(0).Cells
            If celda.Visible Then
                Try
                    dgLista.FirstDisplayedCell = dgLista.Rows(0).Cells(celda.ColumnIndex)
                    Exit For
                Catch
                    Exit For
                End Try
            End If
        Next
    End Sub
End Class
