' Lists the records tied to one element in a grid, loading them in two stages. LoadRows queries
' only record IDs, sizes the grid and parks each ID in Cells(0).Tag as pending; RefreshTimer then
' triggers LoadVisibleRowDetails, which fetches column values for the pending rows on screen and
' marks them loaded. ShowForOwner is the entry point: its first call builds columns and toolbar
' and runs both stages, later calls only rerun LoadRows, and ResetState clears the datosCargados
' flag so the next call rebuilds. Toolbar clicks, double-click, Enter and typed keys lead to the
' capture form, a monitor form, deletion, reloading or the search box.
Option Strict On

Imports DrataLor
Imports DrataLor.Estructuras

Partial Public Class EquipmentMonitorControl

#Region "Inicializar"
    ''' <summary>
    ''' Turns on user painting with double buffering so the control draws off-screen, which cuts
    ''' flicker while the grid is refilled.
    ''' </summary>
    Sub New()

        'Esta instrucción...
        Me.SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.UserPaint Or ControlStyles.DoubleBuffer, True)

        'para que funcione correctamente debe estar acompañada de ésta
        Me.UpdateStyles()

        'Esta llamada es exigida por el Diseñador de Windows Forms.
        InitializeComponent()

    End Sub
#End Region

#Region "Variables"

    ''' <summary>
    ''' Only Equipo produces query text in LoadRows; any other type leaves the query empty.
    ''' </summary>
    Private tipoObjeto As Estructuras.dcTipoObjeto
    ''' <summary>
    ''' Set by ShowForOwner before loading and cleared only by ResetState.
    ''' </summary>
    Private datosCargados As Boolean = False 'cambia a true cuando se cargó la info. util para evitar que se vuelva a cargar
    ''' <summary>
    ''' Not used in queries here; it is passed on to the capture form and the monitor form.
    ''' </summary>
    Private idPadre As Long
    ''' <summary>
    ''' Appended as text to the ID query in LoadRows.
    ''' </summary>
    Private idElemento As Long
    ''' <summary>
    ''' Kept between LoadRows calls, because a non-positive filter argument leaves the previous
    ''' value in place.
    ''' </summary>
    Private filtroActual As Estructuras.grTipoFiltro
    ''' <summary>
    ''' At most one capture form is held; ShowCaptureForm disposes the previous one before creating
    ''' another.
    ''' </summary>
    Private frmCaptura As Fenleza.frm_srEquipoClaveMonitor
#End Region

#Region "ControlEventos"
    ''' <summary>
    ''' The three IDs are stored on every call, so a later call with another element reloads against
    ''' it. On the first call only the Equipo type loads details at once, and the flag is set before
    ''' querying, so an exception while loading still sends the next call down the reload branch.
    ''' </summary>
    Public Sub ShowForOwner(ByVal padre As Long, ByVal elemento As Long, ByVal tipo As Estructuras.dcTipoObjeto)
        tipoObjeto = tipo
        idElemento = elemento
        idPadre = padre
        If datosCargados = False Then
            'Renombra controles y coloca mensajes
            AppGlobals.Languages.CargarOpcionesVentana(Me, 2, Me.Nombre, False, True, Nothing, True, Nothing)
            'Crea las columnas del datagridview
            ConfigureControls()

            'Extrae los datos de la base
            datosCargados = True
            Select Case tipoObjeto
                Case Estructuras.dcTipoObjeto.Equipo
                    LoadRows(Estructuras.grTipoFiltro.Equipo)
                    ' Fills the visible rows straight away instead of waiting for RefreshTimer;
                    ' when the timer fires later, those rows already have Cells(0).Tag at zero and
                    ' are skipped.
                    LoadVisibleRowDetails(False)
            End Select
        Else
            LoadRows(Estructuras.grTipoFiltro.Todos)
        End If
    End Sub
    ''' <summary>
    ''' Both build steps are guarded, so calling this more than once does not duplicate columns or
    ''' buttons. The search box reset and the status colour still run on every call.
    ''' </summary>
    Private Sub ConfigureControls()

        ' Columns are rebuilt only when the grid holds exactly one column, which is removed first;
        ' any other count leaves the columns untouched.
        If Me.ResultsGrid.ColumnCount = 1 Then
            Me.ResultsGrid.Columns.Clear()
            Me.ResultsGrid.SuspendLayout()
            AppGlobals.AddGridColumn(Me.Nombre, Me.ResultsGrid, StringDecoder.GetString(-943706398), 1, 150, DataGridViewContentAlignment.BottomLeft, Estructuras.tvTipoCampo.Texto, 0, String.Empty)
            AppGlobals.AddGridColumn(Me.Nombre, Me.ResultsGrid, StringDecoder.GetString(-943482802), 2, 90, DataGridViewContentAlignment.BottomLeft, Estructuras.tvTipoCampo.Texto, 0, String.Empty)

            AppGlobals.AddGridColumn(Me.Nombre, Me.ResultsGrid, StringDecoder.GetString(-943606921), 4, 80, DataGridViewContentAlignment.BottomLeft, Estructuras.tvTipoCampo.Texto, 0, String.Empty)
            AppGlobals.AddGridColumn(Me.Nombre, Me.ResultsGrid, StringDecoder.GetString(-943692250), 3, 130, DataGridViewContentAlignment.BottomLeft, Estructuras.tvTipoCampo.Texto, 0, String.Empty)
            AppGlobals.AddGridColumn(Me.Nombre, Me.ResultsGrid, StringDecoder.GetString(-943482800), 5, 60, DataGridViewContentAlignment.MiddleCenter, Estructuras.tvTipoCampo.Texto, 0, String.Empty)

            AppGlobals.AddGridColumn(Me.Nombre, Me.ResultsGrid, StringDecoder.GetString(-943692287), 6, 120, DataGridViewContentAlignment.BottomLeft, Estructuras.tvTipoCampo.Texto, 0, String.Empty)
            ' DoubleClick looks up this column by the same name to choose between the capture form
            ' and the monitor form.
            AppGlobals.AddGridColumn(Me.Nombre, Me.ResultsGrid, StringDecoder.GetString(-943482779), 7, 120, DataGridViewContentAlignment.BottomLeft, Estructuras.tvTipoCampo.Texto, 0, String.Empty)
            ' Date columns are centred and numeric columns are right-aligned; the text columns are
            ' aligned bottom-left, except one centred text column.
            AppGlobals.AddGridColumn(Me.Nombre, Me.ResultsGrid, StringDecoder.GetString(-943536420), 8, 120, DataGridViewContentAlignment.MiddleCenter, Estructuras.tvTipoCampo.Fecha, 0, String.Empty)
            AppGlobals.AddGridColumn(Me.Nombre, Me.ResultsGrid, StringDecoder.GetString(-943514722), 9, 100, DataGridViewContentAlignment.BottomRight, Estructuras.tvTipoCampo.Numero, 0, String.Empty)
            AppGlobals.AddGridColumn(Me.Nombre, Me.ResultsGrid, StringDecoder.GetString(-943514706), 10, 100, DataGridViewContentAlignment.BottomRight, Estructuras.tvTipoCampo.Numero, 0, String.Empty)
            AppGlobals.AddGridColumn(Me.Nombre, Me.ResultsGrid, StringDecoder.GetString(-943482764), 11, 100, DataGridViewContentAlignment.BottomRight, Estructuras.tvTipoCampo.Numero, 0, String.Empty)
            AppGlobals.AddGridColumn(Me.Nombre, Me.ResultsGrid, StringDecoder.GetString(-943536512), 12, 120, DataGridViewContentAlignment.MiddleCenter, Estructuras.tvTipoCampo.Fecha, 0, String.Empty)

            Me.ResultsGrid.ResumeLayout()
            Me.ResultsGrid.Refresh()
        End If

        ' The toolbar is built once, while it is empty. Every button sends its click to
        ' ToolStripItem_Click, which tells the buttons apart by Name.
        If Me.ToolStrip.Items.Count = 0 Then
            AppGlobals.AddToolStripSeparator(Me.ToolStrip, StringDecoder.GetString(-943682002), String.Empty)
            AppGlobals.AddToolStripButton(Me.Nombre, Me.ToolStrip, StringDecoder.GetString(-943643069), 2, StringDecoder.GetString(-943692287), String.Empty, 0, AddressOf ToolStripItem_Click, String.Empty, 1)
            AppGlobals.AddToolStripButton(Me.Nombre, Me.ToolStrip, StringDecoder.GetString(-943684645), 1, StringDecoder.GetString(-943682526), String.Empty, 0, AddressOf ToolStripItem_Click, String.Empty, 1)
            AppGlobals.AddToolStripSeparator(Me.ToolStrip, StringDecoder.GetString(-943671815), String.Empty)
            AppGlobals.AddToolStripButton(String.Empty, Me.ToolStrip, StringDecoder.GetString(-943684690), 3, StringDecoder.GetString(-943684690), String.Empty, 0, AddressOf ToolStripItem_Click, String.Empty, 1)
            AppGlobals.AddToolStripSeparator(Me.ToolStrip, StringDecoder.GetString(-943597625), String.Empty)
            AppGlobals.AddToolStripButton(String.Empty, Me.ToolStrip, StringDecoder.GetString(-943648226), 15, StringDecoder.GetString(-943648226), String.Empty, 0, AddressOf ToolStripItem_Click, String.Empty, 1)
            ' Report menu items get the same handler, so their names must match cases in
            ' ToolStripItem_Click to have any effect.
            AppGlobals.AddReportMenuItems(Me.ToolStrip, AddressOf ToolStripItem_Click, String.Empty)
        End If

        ' Reloads and clears the search box, so a fresh ShowForOwner never starts with an old
        ' search.
        Me.SearchBox.Cargar(False)
        Me.SearchBox.Borrar(String.Empty)

        Me.StatusPanel.BackColor = AppGlobals.ColorPalette.FondoEstado
    End Sub
#End Region

#Region "ToolStrip"
    ''' <summary>
    ''' Compares the clicked item's Name with decoded names; an item matching no case is ignored.
    ''' </summary>
    Private Sub ToolStripItem_Click(ByVal sender As Object, ByVal e As EventArgs)
        Select Case DirectCast(sender, ToolStripItem).Name
            Case StringDecoder.GetString(-943684645)
                ' Edits the selected row; with nuevo False, ShowCaptureForm returns without
                ' showing anything when no row is selected.
                ShowCaptureForm(False, Estructuras.dcTipoObjeto.No_Definido)
            Case StringDecoder.GetString(-943481311)
                LoadRows(Estructuras.grTipoFiltro.Equipo)
            Case StringDecoder.GetString(-943684690)
                DeleteSelected()
            Case StringDecoder.GetString(-943648226)
                ReloadRows(True)
            Case StringDecoder.GetString(-943643069)
                OpenSelectedMonitor()
            ' The three copy actions differ only in the two Boolean flags passed to CopiarListado.
            Case StringDecoder.GetString(-943617441) : AppGlobals.Functions.CopiarListado(Me.ResultsGrid, True, True)
            Case StringDecoder.GetString(-943617426) : AppGlobals.Functions.CopiarListado(Me.ResultsGrid, False, False)
            Case StringDecoder.GetString(-943617411) : AppGlobals.Functions.CopiarListado(Me.ResultsGrid, False, True)
        End Select
    End Sub
#End Region

#Region "Eventos Controles"
    ''' <summary>
    ''' A RowIndex of -1 is a header click and is ignored. When ItemID reads 0 from the named
    ''' column, the capture form opens; otherwise the monitor form opens.
    ''' </summary>
    Private Sub ResultsGrid_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles ResultsGrid.CellDoubleClick
        If e.RowIndex >= 0 Then
            If AppGlobals.Functions.ItemID(Me.ResultsGrid, StringDecoder.GetString(-943482779)) = 0 Then
                Me.ShowCaptureForm(False, Estructuras.dcTipoObjeto.No_Definido)
            Else
                Me.OpenSelectedMonitor()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Enter always opens the capture form. SuppressKeyPress stops the grid from also moving to the
    ''' next row.
    ''' </summary>
    Private Sub ResultsGrid_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ResultsGrid.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                Me.ShowCaptureForm(False, Estructuras.dcTipoObjeto.No_Definido)
                e.SuppressKeyPress = True
        End Select
    End Sub

    Private Sub ResultsGrid_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ResultsGrid.KeyPress
        ' Only ASCII letters A-Z, a-z and digits 0-9 pass on to the search box; for example 'k'
        ' (107) is passed, while a space (32) or punctuation stays with the grid. Handled keeps
        ' the key out of the grid.
        Dim yVal As Integer = Asc(e.KeyChar)
        If (yVal >= 65 And yVal <= 90) Or (yVal >= 97 And yVal <= 122) Or _
           (yVal >= 48 And yVal <= 57) Then
            Me.SearchBox.DarFoco(e.KeyChar, False)
            e.Handled = True
        End If
    End Sub
#End Region

#Region "Control del formulario"
    ''' <summary>
    ''' Muestra el formulario para la captura de un equipo
    ''' </summary>
    Private Sub ShowCaptureForm(ByVal nuevo As Boolean, ByVal tipo As Estructuras.dcTipoObjeto)
        Dim klElemento As Long

        ' When editing, the ID comes from the selected row, and 0 means nothing is selected, so no
        ' form opens. A new record uses ID 0.
        If nuevo = False Then
            klElemento = AppGlobals.Functions.ItemID(Me.ResultsGrid)
            If klElemento = 0 Then
                Exit Sub
            End If
        Else
            klElemento = 0
        End If

        ' Disposing the old form before creating the new one keeps only one capture form open, and
        ' no old form stays on screen with a previous record's ID.
        If Not IsNothing(frmCaptura) Then
            frmCaptura.Dispose()
            frmCaptura = Nothing
        End If

        frmCaptura = New Fenleza.frm_srEquipoClaveMonitor
        ' Hands the form this control, the parent ID and the record ID before it is centred and
        ' shown.
        frmCaptura.LoadContext(Me, idPadre, klElemento)

        AppGlobals.Functions.CentrarForma(Me.FindForm(), frmCaptura)
        ' Shown modeless and owned by the form that contains this control.
        frmCaptura.Show(Me.FindForm())
    End Sub
#End Region

#Region "Control de Datos"
    ''' <summary>
    ''' Does nothing if nothing was loaded. Otherwise it clears the flag, disposes the capture form
    ''' and empties the grid, so the next ShowForOwner takes the first-load branch again.
    ''' </summary>
    Public Sub ResetState()
        If datosCargados = False Then Exit Sub

        datosCargados = False
        If Not IsNothing(frmCaptura) Then frmCaptura.Dispose()
        Me.ResultsGrid.Rows.Clear()
    End Sub
    ''' <summary>
    ''' Reads the selected row's ID through the same ItemID call that editing and deleting use.
    ''' </summary>
    Public ReadOnly Property ElementoSeleccionado() As Long
        Get
            Return AppGlobals.Functions.ItemID(Me.ResultsGrid)
        End Get
    End Property

    ''' <summary>
    ''' A fixed name that serves as the key for language texts, grid columns and toolbar buttons.
    ''' </summary>
    Public ReadOnly Property Nombre() As String
        Get
            Return StringDecoder.GetString(-943482748)
        End Get
    End Property
    ''' <summary>
    ''' Stage one of loading: it builds the query from the filter and tipoObjeto, runs it, and sets
    ''' the count label and RowCount. Each record's ID goes into its row's Cells(0).Tag, which marks
    ''' the row as waiting for details. It ends by starting RefreshTimer, which triggers
    ''' LoadVisibleRowDetails.
    ''' </summary>
    Private Sub LoadRows(ByVal filtro As Estructuras.grTipoFiltro)
        Dim cl As DataTable, n As Integer
        Dim f As DataRow
        Dim Select_Actividades As String = String.Empty
        Dim Select_Equipo As String = String.Empty
        Dim Select_Supervisor As String = String.Empty

        If filtro > 0 Then
            filtroActual = filtro
        End If
        ' The grid Tag remembers the last filter that was not a search, so that clearing the
        ' search can fall back to it.
        If filtroActual <> Estructuras.grTipoFiltro.Buscar Then Me.ResultsGrid.Tag = filtroActual

' Jump target used when an empty search falls back to the remembered filter.
TodosLosRegistros:
        Select Case filtroActual
            Case Estructuras.grTipoFiltro.Buscar
                ' With empty search text, the remembered filter is restored and the selection is
                ' evaluated again. If no usable filter is remembered, the method returns without
                ' querying and leaves the grid as it was.
                If Me.SearchBox.CadenaOriginal.Length = 0 Then
                    'No hay búsqueda en curso, se manda a la última pestaña (la actual) o la anterior valida
                    If Not IsNothing(Me.ResultsGrid.Tag) AndAlso CByte(Me.ResultsGrid.Tag) <> Estructuras.grTipoFiltro.Buscar Then
                        ' For example, if Equipo was last used and the search is then cleared, Tag
                        ' holds Equipo, filtroActual becomes Equipo, and the second pass skips the
                        ' search fragments.
                        filtroActual = CType(CByte(Me.ResultsGrid.Tag), Estructuras.grTipoFiltro)
                        GoTo TodosLosRegistros
                    End If
                    Me.ResultsGrid.ResumeLayout()
                    Exit Sub
                End If

                'Si hay una búsqueda en curso, quita los filtros
                Dim cadenaBusqueda As String = Me.SearchBox.CadenaOriginal.Replace("'", "''")
                ' Doubling single quotes keeps a typed apostrophe from closing the SQL string
                ' literal, so ab'c becomes ab''c. The text is inserted three times.
                Select_Actividades = StringDecoder.GetString(-943482716) & _
                             cadenaBusqueda & StringDecoder.GetString(-943482673) & _
                             cadenaBusqueda & StringDecoder.GetString(-943482647) & _
                             cadenaBusqueda & StringDecoder.GetString(-943482625)
                ' This fragment is set only while a search is active; otherwise it stays empty in
                ' the query.
                Select_Supervisor = StringDecoder.GetString(-943482103)
        End Select

        ' Only the Equipo type builds a query. The element ID is appended as plain digits.
        Select Case tipoObjeto
            Case Estructuras.dcTipoObjeto.Equipo
                Select_Equipo = StringDecoder.GetString(-943482088) & CStr(idElemento) & StringDecoder.GetString(-943718069) & _
                                Select_Actividades & StringDecoder.GetString(-943482018) & Select_Supervisor
        End Select

        ' Shows the wait cursor on the containing form; the Finally block restores it even if the
        ' query throws.
        AppGlobals.SetFormCursor(Me.FindForm, True)

        ' Rows are cleared before querying, so a failed query leaves the grid empty.
        Me.ResultsGrid.Rows.Clear()

        Try
            cl = AppGlobals.Connection.Consultar(Select_Equipo, True)
            Me.CountLabel.Text = AppGlobals.Functions.Formato(cl.Rows.Count, Estructuras.tvTipoCampo.Numero, 0, True, False)
            ' Setting RowCount creates one empty row per record; the cell values are filled later,
            ' in stage two.
            Me.ResultsGrid.RowCount = cl.Rows.Count

            n = 0
            For Each f In cl.Rows
                ' A positive ID in Cells(0).Tag marks the row as still waiting for its details.
                Me.ResultsGrid.Rows(n).Cells(0).Tag = CLng(f(StringDecoder.GetString(-943717056)))

                Dim r As DataGridViewRow = Me.ResultsGrid.Rows(n)
                n += 1
            Next f
        Finally
            If Not IsNothing(cl) Then cl.Dispose()
            AppGlobals.SetFormCursor(Me.FindForm, False)
        End Try

        ' The detail load happens on the timer's next Tick, not here, except in ShowForOwner's
        ' first Equipo load.
        Me.RefreshTimer.Start()

        Me.ResultsGrid.ResumeLayout()
        AppGlobals.Functions.LimpiarMemoria()

        ' Selecting the first row gives the ItemID-based actions a target right away.
        If Me.ResultsGrid.Rows.Count > 0 Then Me.ResultsGrid.Rows(0).Selected = True

    End Sub
    ''' <summary>
    ''' While the application's stopped flag is set, the timer keeps running, so it tries again on
    ''' the next tick. Otherwise it is stopped before loading, so each Start gives exactly one load.
    ''' </summary>
    Private Sub RefreshTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RefreshTimer.Tick
        If AppGlobals.Connection.GeneralAplicacionDetenida Then Exit Sub

        'Detiene el Timer
        Me.RefreshTimer.Stop()

        'Carga la información
        Me.LoadVisibleRowDetails(False)
    End Sub
    ''' <summary>
    ''' Restarting the timer on every scroll event delays loading until scrolling pauses for one
    ''' interval, so only the rows left on screen are fetched.
    ''' </summary>
    Private Sub ResultsGrid_Scroll(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles ResultsGrid.Scroll
        'Detiene el Timer
        Me.RefreshTimer.Stop()
        'Rehabilita el Timer
        Me.RefreshTimer.Start()
    End Sub
    ''' <summary>
    ''' Stage two of loading. The range runs from the first displayed row across all displayed rows,
    ''' including partly visible ones; for example, first row 40 with 15 displayed gives rows 40 to
    ''' 54. A True argument covers every row instead. The pending IDs in that range go into one
    ''' query, each result is matched to its row by the row Tag, and Cells(0).Tag is zeroed so the
    ''' row is not fetched again.
    ''' </summary>
    Private Sub LoadVisibleRowDetails(ByVal cargarTodosLosRegistros As Boolean)
        Dim d As DataTable, d1 As DataRow
        Dim c As DataGridViewCellCollection
        Dim i As Integer, vTmp As String, x As Integer
        Dim valores() As String
        Dim fechaLimite As Date
        Dim Fin As Integer
        Dim i0 As Integer
        Dim Color_Fondo As System.Drawing.Color


        If Me.ResultsGrid.RowCount = 0 Then Exit Sub

        ' A date field equal to this value counts as empty, and its cell is left unset.
        fechaLimite = #1/1/2000#

        i = Me.ResultsGrid.FirstDisplayedScrollingRowIndex
        Fin = Me.ResultsGrid.FirstDisplayedScrollingRowIndex + Me.ResultsGrid.DisplayedRowCount(True) - 1

        If cargarTodosLosRegistros = True Then
            i = 0
            Fin = Me.ResultsGrid.RowCount - 1
        End If

        vTmp = StringDecoder.GetString(-943619432)
        ' Rows whose Cells(0).Tag is 0 were already loaded and are left out of the list.
        For i0 = i To Fin
            If CType(Me.ResultsGrid.Rows(i0).Cells(0).Tag, Long) > 0 Then
                vTmp = vTmp & StringDecoder.GetString(-943717017) & CStr(CType(Me.ResultsGrid.Rows(i0).Cells(0).Tag, Long))

                ' The row Tag keeps the ID for matching after Cells(0).Tag is cleared; ReloadRows
                ' also uses it to restore the pending mark.
                Me.ResultsGrid.Rows(i0).Tag = CType((Me.ResultsGrid.Rows(i0).Cells(0).Tag), Long)
            End If
        Next i0

        ' The assembled list gets one substitution and a closing suffix; if the result equals the
        ' fixed text checked next, no query is sent.
        vTmp = vTmp.Replace(StringDecoder.GetString(-943619339), StringDecoder.GetString(-943615553)) & StringDecoder.GetString(-943695351)
        If vTmp = StringDecoder.GetString(-943616768) Then Exit Sub

        'En vez de cargar todos los registros, sólo el visible...

        AppGlobals.Connection.HoraServidor()

        ' A single query covers all pending rows in the range.
        d = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943482009) & vTmp, True)
        Try
            'Recorre los resultados para asignar los valores
            For Each d1 In d.Rows
                ' Each result row is checked against every grid row in the range, so the work
                ' grows with results times visible rows.
                For x = i To Fin
                    If CType(Me.ResultsGrid.Rows(x).Tag, Long) = CType(d1(StringDecoder.GetString(-943717056)), Long) Then
                        c = Me.ResultsGrid.Rows(x).Cells

                        c(StringDecoder.GetString(-943705571)).Value = d1(StringDecoder.GetString(-943714839))
                        c(StringDecoder.GetString(-943482217)).Value = d1(StringDecoder.GetString(-943716409))
                        c(StringDecoder.GetString(-943689466)).Value = d1(StringDecoder.GetString(-943714845))
                        c(StringDecoder.GetString(-943704674)).Value = d1(StringDecoder.GetString(-943715989))
                        ' A flag field of 1 shows one decoded text, any other value shows the
                        ' other; a flag of 0 also greys a second cell.
                        c(StringDecoder.GetString(-943482183)).Value = IIf(CType(d1(StringDecoder.GetString(-943714849)), Byte) = 1, StringDecoder.GetString(-943482166), StringDecoder.GetString(-943680893))
                        If CType(d1(StringDecoder.GetString(-943714849)), Byte) = 0 Then
                            c(StringDecoder.GetString(-943482171)).Style.BackColor = Color.Gainsboro
                        End If
                        c(StringDecoder.GetString(-943704707)).Value = d1(StringDecoder.GetString(-943718184))
                        ' A date before today, compared by date only, gets the required-field
                        ' colour; today or later gets Color_Fondo. So yesterday is highlighted and
                        ' today is not.
                        If Not CType(d1(StringDecoder.GetString(-943717442)), DateTime) = fechaLimite Then


                            c(StringDecoder.GetString(-943531460)).Value = d1(StringDecoder.GetString(-943717442))
                            If CType(d1(StringDecoder.GetString(-943717442)), DateTime).Date < Now.Date Then
                                c(StringDecoder.GetString(-943531460)).Style.BackColor = AppGlobals.ColorPalette.CampoRequerido(False)
                                c(StringDecoder.GetString(-943531460)).Style.SelectionBackColor = AppGlobals.ColorPalette.CampoRequerido(False)
                            Else
                                c(StringDecoder.GetString(-943531460)).Style.BackColor = Color_Fondo
                                c(StringDecoder.GetString(-943531460)).Style.SelectionBackColor = Color_Fondo
                            End If

                        End If

                        ' When the key field is present, its ID goes into the Tag of the column
                        ' that OpenSelectedMonitor reads. Otherwise the cell shows a language text
                        ' and its Tag is 0, so OpenSelectedMonitor does nothing for that row.
                        If d1.IsNull(StringDecoder.GetString(-943652213)) = False Then
                            c(StringDecoder.GetString(-943482155)).Value = d1(StringDecoder.GetString(-943704707))
                            c(StringDecoder.GetString(-943482155)).Tag = CType(d1(StringDecoder.GetString(-943652213)), Long)
                        Else
                            c(StringDecoder.GetString(-943482155)).Value = AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, StringDecoder.GetString(-943717423), 1, String.Empty)
                            c(StringDecoder.GetString(-943482155)).Tag = 0
                        End If

                        If d1.IsNull(StringDecoder.GetString(-943482140)) = False Then
                            ' The field is split into parts converted with CDec. Parts 12.5, 3 and
                            ' 7 put 12.5 and 3 in two cells, and 7 in a third only when the flag
                            ' is 1.
                            valores = Split(CType(d1(StringDecoder.GetString(-943482140)), String), StringDecoder.GetString(-943614568))
                            c(StringDecoder.GetString(-943524497)).Value = CDec(valores(0))
                            c(StringDecoder.GetString(-943487733)).Value = CDec(valores(1))
                            If CType(d1(StringDecoder.GetString(-943714849)), Byte) = 1 Then
                                c(StringDecoder.GetString(-943482171)).Value = CDec(valores(2))
                            End If

                            ' Uses the same empty-date and overdue-colour rule as the first date
                            ' column.
                            If Not CType(d1(StringDecoder.GetString(-943715327)), DateTime) = fechaLimite Then


                                c(StringDecoder.GetString(-943531105)).Value = d1(StringDecoder.GetString(-943715327))
                                If CType(d1(StringDecoder.GetString(-943715327)), DateTime).Date < Now.Date Then
                                    c(StringDecoder.GetString(-943531105)).Style.BackColor = AppGlobals.ColorPalette.CampoRequerido(False)
                                    c(StringDecoder.GetString(-943531105)).Style.SelectionBackColor = AppGlobals.ColorPalette.CampoRequerido(False)
                                Else
                                    c(StringDecoder.GetString(-943531105)).Style.BackColor = Color_Fondo
                                    c(StringDecoder.GetString(-943531105)).Style.SelectionBackColor = Color_Fondo
                                End If

                            End If
                        End If

                        c = Nothing

                        ' Zero marks the row as loaded, so later ticks skip it until ReloadRows
                        ' copies the ID back from the row Tag.
                        Me.ResultsGrid.Rows(x).Cells(0).Tag = 0
                    End If
                Next x
            Next d1
        Finally
            If Not IsNothing(d) Then d.Dispose()
        End Try
    End Sub
#End Region

#Region "Eliminar"
    ''' <summary>
    ''' Returns when no row is selected. Otherwise it asks for confirmation, runs two delete
    ''' statements with the ID, then requeries the whole list.
    ''' </summary>
    Private Sub DeleteSelected()

        Dim actdd As Long
        actdd = AppGlobals.Functions.ItemID(Me.ResultsGrid)
        If actdd = 0 Then Exit Sub

        ' DefaultButton2 makes No the default answer, so pressing Enter does not delete.
        If MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, StringDecoder.GetString(-943717423), 2, String.Empty), MsgBoxStyle.YesNo Or MsgBoxStyle.DefaultButton2 Or MsgBoxStyle.Question, StringDecoder.GetString(-943712925)) = MsgBoxResult.No Then Exit Sub

        ' The ID comes from a Long, so only digits are appended to the statement.
        AppGlobals.Connection.Ejecutar(StringDecoder.GetString(-943487717) & CStr(actdd), False)

        'Borra en la tabla de las llaves
        AppGlobals.Connection.Ejecutar(StringDecoder.GetString(-943487681) & CStr(actdd), False)

        'Vuelve a recargar los datos y el grid
        Me.ReloadRows(True)
    End Sub
    ''' <summary>
    ''' Every change to the search text reruns LoadRows with the search filter.
    ''' </summary>
    Private Sub SearchBox_Buscar(ByRef dgv As System.Windows.Forms.DataGridView, ByRef tspTrasladosDetalle As System.Windows.Forms.ToolStrip) Handles SearchBox.Buscar
        'Hubo cambios en la cadena de búsqueda, actualizar
        Me.LoadRows(Estructuras.grTipoFiltro.Buscar)
    End Sub
#End Region

#Region "Focus"
    Public Sub FocusSearchBox()
        Me.SearchBox.DarFoco(String.Empty, False)
    End Sub
    ''' <summary>
    ''' When the search box gives up focus, the grid gets it back.
    ''' </summary>
    Private Sub SearchBox_QuitarFoco(ByVal UltimaPestana As Boolean) Handles SearchBox.QuitarFoco
        Me.ResultsGrid.Select()
    End Sub
    Public Sub FocusGrid()
        AppGlobals.Functions.DarFoco(Me.ResultsGrid, False)
    End Sub
#End Region

#Region "Control Lógico de la Pantalla"
    Public Sub ReloadRows(ByVal SoloGuardados As Boolean)
        If SoloGuardados = True Then
            LoadRows(Estructuras.grTipoFiltro.Todos)
        Else
            Dim ro As DataGridViewRow
            For Each ro In Me.ResultsGrid.Rows
                ' Hidden rows stay marked as loaded and are not refetched.
                If CType(ro.Cells(0).Tag, Long) = 0 And ro.Visible = True Then
                    ro.Cells(0).Tag = CType(ro.Tag, Long)
                    ro.Tag = 0
                End If
            Next ro
            Me.LoadVisibleRowDetails(False)
        End If
    End Sub
    ''' <summary>
    ''' Makes the same call as FocusSearchBox.
    ''' </summary>
    Public Sub ResetSearchFocus()
        Me.SearchBox.DarFoco(String.Empty, False)
    End Sub
#End Region


    ''' <summary>
    ''' Reads the key ID from the column filled by LoadVisibleRowDetails; 0 means the row has no
    ''' key, so nothing opens.
    ''' </summary>
    Private Sub OpenSelectedMonitor()
        Dim klClaveMonitor As Long
        klClaveMonitor = AppGlobals.Functions.ItemID(Me.ResultsGrid, StringDecoder.GetString(-943482155))
        If klClaveMonitor = 0 Then Exit Sub

        ' Opens a form by its fixed name, passing the parent ID and the key; the remaining
        ' arguments are zero, Nothing or False.
        AppGlobals.OpenFormByName(StringDecoder.GetString(-943669760), idPadre, klClaveMonitor, CType(0, Long), 0, 0, 0, Estructuras.dcTipoObjeto.No_Definido, Nothing, Nothing, Nothing, Nothing, False, 0, 0, 0)
    End Sub
End Class
