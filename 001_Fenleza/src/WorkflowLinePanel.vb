' Shows the child documents of one parent document (rows whose PadreNivel1ID equals the loaded ID)
' in a grid, and fills in each row's text only once the row is on screen. Load stores the parent
' ID and, on a first or forced load, builds the toolbar and grid columns; MostrarDatos then
' creates one empty row per child ID and starts a timer. Each timer tick calls CargarDatosEmpresa,
' which queries details for the visible, unfilled rows only, and scrolling restarts that timer.
' The toolbar, a double-click or Enter opens an editor form, and after a save that closes the
' editor, ScrollToTopRow puts the saved ID at the top.
Imports DrataLor

Public NotInheritable Class WorkflowLinePanel
    Private _tObjeto As Estructuras.dcTipoObjeto, _bFormularioCargado As Boolean = False
    Private _lDocumentoID As Long, _tEmpresa As Estructuras.celEmpresa
    Public WorkflowLine As clsLineaFlujoTrabajo

    Public Sub New()
        MyBase.New()

        ' Double buffering with user painting lets the grid repaint in one pass instead of
        ' flickering while rows are filled in.
        Me.SetStyle(ControlStyles.UserPaint Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.DoubleBuffer, True)
        Me.UpdateStyles()

        InitializeComponent()
    End Sub

    Public Sub Load(ByVal bFirstLoad As Boolean, ByVal lDocumentoID As Long, ByVal tObjeto As Estructuras.dcTipoObjeto)
        _tObjeto = tObjeto
        _lDocumentoID = lDocumentoID

        ' A forced first load rebuilds the window options and toolbar even when already loaded;
        ' Unload clears the flag, so the next Load after it also goes through this path.
        If bFirstLoad Or Not _bFormularioCargado Then
            AppGlobals.Languages.CargarOpcionesVentana(Me, 2, Me.Nombre, False, True, Nothing, True, Nothing)
            CrearToolStrip()

            _bFormularioCargado = True

            AppGlobals.RegisterControlTracker(Me, StringDecoder.GetString(-943705297))
        End If

        MostrarDatos()
    End Sub

    Private Sub CrearToolStrip()
        ' Toolbar items are added only while the strip is empty, so repeated calls do not
        ' duplicate the buttons.
        If Me.__tlsHead.Items.Count = 0 Then
            AppGlobals.AddToolStripSeparator(Me.__tlsHead, StringDecoder.GetString(-943682002), String.Empty)

            If LicenseManager.HasPermission(StringDecoder.GetString(-943469082), _lDocumentoID) Then
                AppGlobals.AddToolStripButton(String.Empty, Me.__tlsHead, "__btnNuevo", 1, "__btnNuevo", String.Empty, 0, AddressOf tls_ButtonItemClicked, String.Empty, 1)
            End If

            AppGlobals.AddToolStripButton(String.Empty, Me.__tlsHead, "__btnListado", 2, StringDecoder.GetString(-943682526), String.Empty, 0, AddressOf tls_ButtonItemClicked, String.Empty, 1)
        End If

        ' This runs on every call, outside both guards, with the parent document ID.
        AppGlobals.Variables.MostrarDatosEmpresa(AppGlobals.Connection, _tEmpresa, _lDocumentoID, False)

        ' Columns are built only when the grid holds exactly one column; after the three columns
        ' below exist the count is three, so later calls skip this block.
        If Me.__dgvListado.ColumnCount = 1 Then
            Me.__dgvListado.Columns.Clear()
            Me.__dgvListado.SuspendLayout()

            AppGlobals.AddGridColumn(Me.Nombre, Me.__dgvListado, "TXT40", 1, 150, DataGridViewContentAlignment.BottomCenter, Estructuras.tvTipoCampo.Alfanumerico, 0, String.Empty)
            AppGlobals.AddGridColumn(Me.Nombre, Me.__dgvListado, StringDecoder.GetString(-943705282), 2, 250, DataGridViewContentAlignment.BottomLeft, Estructuras.tvTipoCampo.Texto, 0, String.Empty)
            AppGlobals.AddGridColumn(Me.Nombre, Me.__dgvListado, StringDecoder.GetString(-943705297), 3, 80, DataGridViewContentAlignment.BottomRight, Estructuras.tvTipoCampo.Fecha, 4, String.Empty)

            Me.__dgvListado.ResumeLayout()
            Me.__dgvListado.Refresh()
        End If
    End Sub

    Private Sub tls_ButtonItemClicked(ByVal sender As System.Object, ByVal e As EventArgs)
        Select Case CType(sender, ToolStripItem).Name
            Case "__btnNuevo" : MostrarEditor(True)
            Case "__btnListado" : MostrarEditor(False)
        End Select
    End Sub

    Private Sub dgv_CellDoubleClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles __dgvListado.CellDoubleClick
        If e.RowIndex < 0 Then Exit Sub
        MostrarEditor(False)
    End Sub

    Private Sub dgv_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles __dgvListado.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                MostrarEditor(False)
                e.SuppressKeyPress = True
        End Select
    End Sub

    Private Sub MostrarEditor(ByVal bNuevoElemento As Boolean)
        Dim lDocumentoID As Long

        If bNuevoElemento Then
            lDocumentoID = 0
        Else
            ' An ItemID of 0 means no usable row is selected, so no editor is opened.
            lDocumentoID = AppGlobals.Functions.ItemID(Me.__dgvListado)
            If lDocumentoID = 0 Then Exit Sub
        End If

        ' The editor receives the panel's parent ID and the chosen child ID (0 for a new item),
        ' and reports back through the save callback.
        AppGlobals.OpenFormByName(StringDecoder.GetString(-943652569), _lDocumentoID, lDocumentoID, 0, 0, 0, 0, Nothing, Nothing, Nothing, _
                                  New Fenleza.frmDatos.GuardadoHandler(AddressOf crud_EditorEvents_GuardadoCompletado), Nothing, False, 0, 0, 0)
    End Sub

    Public Sub Unload()
        If Not _bFormularioCargado Then Exit Sub
        _bFormularioCargado = False

        ' Only rows are cleared; the toolbar and columns stay, and the guards in CrearToolStrip
        ' keep them from being added twice.
        Me.__dgvListado.Rows.Clear()
    End Sub

    Public ReadOnly Property ElementoSeleccionado As Long
        Get
            Return 0
        End Get
    End Property

    Public ReadOnly Property Nombre() As String
        Get
            Return "EnhacedGrid"
        End Get
    End Property

    Private Sub MostrarDatos()
        Me.__dgvListado.SuspendLayout()

        Me.__dgvListado.Rows.Clear()
        AppGlobals.SetFormCursor(Me.FindForm, True)

        Dim sSQLTablaTemp As String

        ' Only IDs are read here; descriptions and other fields are fetched later, per visible
        ' row, by CargarDatosEmpresa.
        sSQLTablaTemp = "SELECT DocumentoID FROM Documentos WHERE 1=1 AND PadreNivel1ID=" & CStr(_lDocumentoID) & " ORDER BY TXT40"

        Me.__dgvListado.Rows.Clear()

        Dim dTablaDatos As DataTable

        dTablaDatos = AppGlobals.Connection.Consultar(sSQLTablaTemp, True)

        Try
            ' Setting RowCount creates empty rows at once; each row only carries its document ID
            ' in the first cell's Tag.
            Me.__dgvListado.RowCount = dTablaDatos.Rows.Count
            ' Rows are filled from the bottom up: with results A, B, C in TXT40 order, A goes to
            ' row 2 and C to row 0.
            Dim iFila As Integer = dTablaDatos.Rows.Count - 1

            For Each drFila As DataRow In dTablaDatos.Rows
                Me.__dgvListado.Rows(iFila).Cells(0).Tag = CLng(drFila.Item("DocumentoID"))
                iFila -= 1
            Next
        Finally
            If Not dTablaDatos Is Nothing Then dTablaDatos.Dispose()
            AppGlobals.SetFormCursor(Me.FindForm, False)
        End Try

        ' Starting the timer defers the detail query until the first tick, after the empty rows
        ' are laid out.
        Me.__tmrProcesarDatosEmpresa.Start()
        Me.__dgvListado.ResumeLayout()
        AppGlobals.Functions.LimpiarMemoria()
    End Sub

    Private Sub ProcesarDatosEmpresa(ByVal oSender As Object, ByVal e As EventArgs) Handles __tmrProcesarDatosEmpresa.Tick
        ' While the application is stopped the timer keeps running, so a later tick tries again.
        If AppGlobals.Connection.GeneralAplicacionDetenida Then Exit Sub

        Me.__tmrProcesarDatosEmpresa.Stop()

        CargarDatosEmpresa()
    End Sub

    Private Sub dgv_Scroll(ByVal sender As Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles __dgvListado.Scroll
        ' Stopping and restarting the timer on every scroll means details load only after
        ' scrolling has paused for a full interval.
        Me.__tmrProcesarDatosEmpresa.Stop()
        Me.__tmrProcesarDatosEmpresa.Start()
    End Sub

    Private Sub CargarDatosEmpresa()
        If Me.__dgvListado.RowCount = 0 Then Exit Sub

        '// Obtenemos la información de la BD de las filas visibles
        Dim sIDs As String = "-1"

        ' The range covers every row shown, including a partially visible last row; a cell Tag
        ' above 0 marks a row whose details are not yet loaded.
        For i As Integer = Me.__dgvListado.FirstDisplayedScrollingRowIndex To Me.__dgvListado.FirstDisplayedScrollingRowIndex + Me.__dgvListado.DisplayedRowCount(True) - 1
            If CLng(Me.__dgvListado.Rows(i).Cells(0).Tag) > 0 Then
                sIDs &= "," & CStr(CLng(Me.__dgvListado.Rows(i).Cells(0).Tag))

                ' The ID is copied to the row Tag because the cell Tag is zeroed after loading,
                ' and the row Tag is what later matches query results to rows.
                Me.__dgvListado.Rows(i).Tag = CLng(Me.__dgvListado.Rows(i).Cells(0).Tag)
            End If
        Next

        ' Visible IDs 5 and 7 give "-1,5,7", which becomes "5,7) AND Borrado = 0"; the trailing
        ' text closes the IN list of the query below.
        sIDs = sIDs.Replace("-1,", "") & ") AND Borrado = 0"

        If sIDs = "1=0" Then Exit Sub

        Dim dTablaDatos As DataTable, rFila As DataRow, iFila, iFin As Integer

        '// Obtenemos los datos
        dTablaDatos = AppGlobals.Connection.Consultar("SELECT DocumentoID, Descripcion, TXT40, TXTLocalidad FROM Documentos WHERE 1=1 AND DocumentoID IN (" & sIDs, True)

        Try
            For Each rFila In dTablaDatos.Rows
                For iFila = Me.__dgvListado.FirstDisplayedScrollingRowIndex To Me.__dgvListado.FirstDisplayedScrollingRowIndex + Me.__dgvListado.DisplayedRowCount(True) - 1
                    ' Each returned record is matched against every visible row by the ID kept in
                    ' the row Tag.
                    If CLng(Me.__dgvListado.Rows(iFila).Tag) = CLng(rFila.Item("DocumentoID")) Then
                        With Me.__dgvListado.Rows(iFila).Cells
                            .Item("TXT40").Value = rFila.Item("Descripcion")
                            .Item(StringDecoder.GetString(-943716334)).Value = CStr(rFila.Item(StringDecoder.GetString(-943687262)))
                            .Item(StringDecoder.GetString(-943600198)).Value = rFila.Item(StringDecoder.GetString(-943717850))
                        End With
                        ' Zeroing the cell Tag marks the row as loaded so later ticks leave it out
                        ' of the ID list.
                        Me.__dgvListado.Rows(iFila).Cells(0).Tag = 0
                    End If
                Next
            Next

            iFin = dTablaDatos.Rows.Count
        Finally
            If Not dTablaDatos Is Nothing Then dTablaDatos.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Returns the existing row whose Tag equals the ID; otherwise appends a row, scrolls it into
    ''' view, and tags it with the ID.
    ''' </summary>
    Private Sub AnadirFicha(ByVal lDocumentoID As Long, ByRef drFila As DataGridViewRow)
        Dim oRow As DataGridViewRow
        For Each oRow In Me.__dgvListado.Rows
            If CLng(oRow.Tag) = lDocumentoID Then
                drFila = oRow
                Exit Sub
            End If
        Next

        Me.__dgvListado.RowCount += 1
        Me.__dgvListado.FirstDisplayedCell = Me.__dgvListado.Rows(Me.__dgvListado.RowCount - 1).Cells(0)
        drFila = Me.__dgvListado.Rows(Me.__dgvListado.RowCount - 1)
        drFila.Tag = lDocumentoID
    End Sub

    Private Sub crud_EditorEvents_GuardadoCompletado(ByVal lNuevoDocumentoID As Long, ByVal bCerrarForumulario As Boolean)
        ' Only a save that also closes the editor puts the saved document at the top of the list.
        If Not bCerrarForumulario Then Exit Sub
        ScrollToTopRow(lNuevoDocumentoID)
    End Sub

    Public Sub FocusGrid()
        AppGlobals.Functions.DarFoco(Me.__dgvListado, False)
    End Sub

    Public Sub Reload()
        MostrarDatos()
    End Sub

    Public Sub ScrollToTopRow(ByVal lDocumentoID As Long)
        If lDocumentoID = 0 Then Exit Sub
        ' Fewer than two columns means CrearToolStrip has not built the grid yet.
        If Me.__dgvListado.ColumnCount < 2 Then Exit Sub

        ' The new top row gets the ID in its first cell's Tag, the same marker MostrarDatos uses,
        ' so CargarDatosEmpresa treats it as not yet loaded.
        Me.__dgvListado.Rows.Insert(0, 1)
        Me.__dgvListado.Rows(0).Cells(0).Tag = lDocumentoID

        Dim clStatus As DataGridViewCell
        For Each clStatus In Me.__dgvListado.Rows(0).Cells
            ' FirstDisplayedCell is set to the first visible cell of the row; any error from that
            ' is ignored, and the loop ends after the first visible cell.
            If clStatus.Visible Then
                Try
                    Me.__dgvListado.FirstDisplayedCell = Me.__dgvListado.Rows(0).Cells(clStatus.ColumnIndex)
                Catch : End Try
                Exit Sub
            End If
        Next
    End Sub
End Class
