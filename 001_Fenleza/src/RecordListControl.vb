' Shows a grid of records for one transaction, reference and workflow, and loads it in two phases.
' CargarHitos fetches only the IDs and sizes the grid, then CargarInfoBasicaHitos fetches details
' for the rows currently on screen. Each row keeps its state in two tags: a nonzero ID in
' Cells(0).Tag means its details are pending, while a loaded row has Cells(0).Tag set to 0 and
' keeps its ID in the row Tag. RefreshTimer is restarted on every scroll and triggers the detail
' load once scrolling pauses. Open must run first so the columns and context IDs exist.
Imports DrataLor.Estructuras

Public Class RecordListControl
#Region "Variables Globales"
    Private elTipoObjeto As dcTipoObjeto
    ''' <summary>
    ''' Guards the one-time setup in Open. Close clears it, so the next Open repeats the setup, and
    ''' ConfigurarGrilla's own checks then keep columns and buttons from being added twice.
    ''' </summary>
    Private Cargado As Boolean = False
    Private laTransaccionID As Long
    Private laEmpresa As celEmpresa
    Private elReferenciaID As Long
    Private elFlujotrabajoID As flFlujoTrabajo
#End Region

    Public Sub New()
        ' Painting styles are set before InitializeComponent, and UpdateStyles applies them at
        ' once. Double buffering reduces flicker when the grid repaints.
        SetStyle(ControlStyles.UserPaint Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.DoubleBuffer, True)
        UpdateStyles()

        ' Esta llamada es exigida por el diseñador.
        InitializeComponent()
        ' Agregue cualquier inicialización después de la llamada a InitializeComponent().

    End Sub

#Region "Cargar"
    ''' <summary>
    ''' Stores the context used by every later query and runs the setup only on the first call or
    ''' the first call after Close. It always reloads the IDs, so calling Open again with new IDs
    ''' repopulates the grid.
    ''' </summary>
    Public Sub Open(ByVal transaccionid As Long, ByVal referenciaid As Long, ByVal flujoid As flFlujoTrabajo, ByVal tipoObjeto As dcTipoObjeto)
        elTipoObjeto = tipoObjeto
        elReferenciaID = referenciaid
        laTransaccionID = transaccionid
        elFlujotrabajoID = flujoid

        If Not Cargado Then
            AppGlobals.Languages.CargarOpcionesVentana(Me, 2, Nombre, False, True, Nothing, True, Nothing)
            ConfigurarGrilla()
            Cargado = True
            AppGlobals.RegisterControlTracker(Me, StringDecoder.GetString(-943620731))
        End If

        CargarHitos()
    End Sub

    ''' <summary>
    ''' Calling this before any Open does nothing. Columns and toolbar items stay in place; only the
    ''' rows are removed.
    ''' </summary>
    Public Sub Close()
        If Not Cargado Then
            Return
        End If

        Cargado = False
        Me.Grid.Rows.Clear()
    End Sub

#End Region

#Region "Recargar"
    ''' <summary>
    ''' When recargarTodo is true, the list is rebuilt from the database. Otherwise the rows are
    ''' kept and only the details of the rows on screen are refreshed.
    ''' </summary>
    Public Sub ReloadRecords(ByVal recargarTodo As Boolean)
        If recargarTodo Then
            CargarHitos()
        Else
            ' Rows already loaded (Cells(0).Tag = 0) become pending again: the ID moves from the
            ' row Tag back into Cells(0).Tag and the row Tag is reset, so CargarInfoBasicaHitos
            ' picks them up. Pending rows and hidden rows are left alone.
            For Each fila As DataGridViewRow In Me.Grid.Rows
                If CLng(fila.Cells(0).Tag) = 0 And fila.Visible Then
                    fila.Cells(0).Tag = CLng(fila.Tag)
                    fila.Tag = 0
                End If
            Next

            CargarInfoBasicaHitos()
        End If
    End Sub

    ''' <summary>
    ''' Inserts the record at the top only when the save succeeded. A false flag leaves the grid
    ''' unchanged.
    ''' </summary>
    Private Sub HitoGuardado(ByVal hitoID As Long, ByVal guardado As Boolean)
        If guardado Then
            InsertTopRow(hitoID)
        End If
    End Sub

    ''' <summary>
    ''' Adds a pending row at index 0 without reloading the list, and its details appear on the next
    ''' CargarInfoBasicaHitos run. An ID of 0, or a grid with fewer than two columns, is ignored.
    ''' </summary>
    Public Sub InsertTopRow(ByVal hitoID As Long)
        If hitoID = 0 Then
            Return
        End If
        If Me.Grid.ColumnCount < 2 Then
            Return
        End If

        Me.Grid.Rows.Insert(0, 1)
        Me.Grid.Rows(0).Cells(0).Tag = hitoID

        ' Scrolls the new row into view by making its first visible cell the first displayed cell.
        ' A failure there is ignored, and the method ends after the first visible cell.
        For Each celda As DataGridViewCell In Me.Grid.Rows(0).Cells
            If celda.Visible Then
                Try
                    Me.Grid.FirstDisplayedCell = Me.Grid.Rows(0).Cells(celda.ColumnIndex)
                Catch ex As Exception
                End Try
                Return
            End If
        Next
    End Sub

#End Region

#Region "CONFIGURAR"
    ''' <summary>
    ''' Replaces a grid that has exactly one column with ten configured columns. A configured grid
    ''' has ten columns, so a repeated call leaves it unchanged. The three Fecha columns are
    ''' bottom-centered.
    ''' </summary>
    Private Sub ConfigurarGrilla()
        If Me.Grid.ColumnCount = 1 Then
            Me.Grid.Columns.Clear()
            Me.Grid.SuspendLayout()

            AppGlobals.AddGridColumn(Nombre, Me.Grid, StringDecoder.GetString(-943540320), 2, 150, DataGridViewContentAlignment.NotSet, tvTipoCampo.Texto, 0, String.Empty)
            AppGlobals.AddGridColumn(Nombre, Me.Grid, StringDecoder.GetString(-943540263), 3, 120, DataGridViewContentAlignment.NotSet, tvTipoCampo.Texto, 0, String.Empty)
            AppGlobals.AddGridColumn(Nombre, Me.Grid, StringDecoder.GetString(-943539959), 7, 120, DataGridViewContentAlignment.NotSet, tvTipoCampo.Texto, 0, String.Empty)
            AppGlobals.AddGridColumn(Nombre, Me.Grid, StringDecoder.GetString(-943584933), 11, 100, DataGridViewContentAlignment.NotSet, tvTipoCampo.Texto, 0, String.Empty)
            AppGlobals.AddGridColumn(Nombre, Me.Grid, StringDecoder.GetString(-943618946), 4, 120, DataGridViewContentAlignment.NotSet, tvTipoCampo.Texto, 0, String.Empty)
            AppGlobals.AddGridColumn(Nombre, Me.Grid, StringDecoder.GetString(-943540154), 8, 90, DataGridViewContentAlignment.BottomCenter, tvTipoCampo.Fecha, 0, String.Empty)
            AppGlobals.AddGridColumn(Nombre, Me.Grid, StringDecoder.GetString(-943540369), 5, 120, DataGridViewContentAlignment.NotSet, tvTipoCampo.Texto, 0, String.Empty)
            AppGlobals.AddGridColumn(Nombre, Me.Grid, StringDecoder.GetString(-943540120), 9, 90, DataGridViewContentAlignment.BottomCenter, tvTipoCampo.Fecha, 0, String.Empty)
            AppGlobals.AddGridColumn(Nombre, Me.Grid, StringDecoder.GetString(-943620165), 6, 120, DataGridViewContentAlignment.NotSet, tvTipoCampo.Texto, 0, String.Empty)
            AppGlobals.AddGridColumn(Nombre, Me.Grid, StringDecoder.GetString(-943692043), 10, 90, DataGridViewContentAlignment.BottomCenter, tvTipoCampo.Fecha, 0, String.Empty)

            Me.Grid.ResumeLayout()
            Me.Grid.Refresh()
        End If

        ' Toolbar items are added only while the strip is empty. The names given to the two
        ' buttons are the same decoded values BotonHerramienta_Click compares against, so the two
        ' places must change together.
        If Me.ToolStrip.Items.Count = 0 Then
            AppGlobals.AddToolStripSeparator(Me.ToolStrip, StringDecoder.GetString(-943682002), String.Empty)
            AppGlobals.AddToolStripButton(String.Empty, Me.ToolStrip, StringDecoder.GetString(-943684645), 2, StringDecoder.GetString(-943682526), String.Empty, 0, New EventHandler(AddressOf BotonHerramienta_Click), String.Empty, 1)
            AppGlobals.AddToolStripSeparator(Me.ToolStrip, StringDecoder.GetString(-943597625), String.Empty)
            AppGlobals.AddToolStripButton(String.Empty, Me.ToolStrip, StringDecoder.GetString(-943648226), 15, StringDecoder.GetString(-943648226), String.Empty, 0, New EventHandler(AddressOf BotonHerramienta_Click), String.Empty, 1)
        End If

        Me.FooterPanel.BackColor = AppGlobals.ColorPalette.FondoEstado
    End Sub

    ''' <summary>
    ''' Dispatches on the clicked item's Name: the first button opens the selected record and the
    ''' second rebuilds the whole list.
    ''' </summary>
    Private Sub BotonHerramienta_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Select Case CType(sender, ToolStripItem).Name
            Case StringDecoder.GetString(-943684645)
                VerHito(False, dcTipoObjeto.SinDefinir)
            Case StringDecoder.GetString(-943648226)
                ReloadRecords(True)
        End Select
    End Sub

#End Region

#Region "CargarHitos"
    ''' <summary>
    ''' Runs phase one of loading. It fetches only the IDs for the stored context, sizes the grid to
    ''' that count and marks every row as pending; no detail text is read here.
    ''' </summary>
    Private Sub CargarHitos()
        Dim sentencia As String = String.Empty
        Dim fila As Integer

        ' The workflow value is converted with CByte, so it enters the query as a number.
        sentencia = StringDecoder.GetString(-943478143) & laTransaccionID & StringDecoder.GetString(-943691163) & elReferenciaID & StringDecoder.GetString(-943538459) & CByte(elFlujotrabajoID) & StringDecoder.GetString(-943708855)

        AppGlobals.SetFormCursor(Me.FindForm(), True)
        Me.Grid.Rows.Clear()

        Using tabla As DataTable = AppGlobals.Connection.Consultar(sentencia, True)
            Me.CountLabel.Text = AppGlobals.Functions.Formato(tabla.Rows.Count, tvTipoCampo.Numero, 0, True, False)
            Me.Grid.RowCount = tabla.Rows.Count
            ' Rows are filled from the bottom up, so the query order is reversed on screen. For
            ' example, with three results the first goes to grid row 2 and the third to grid row
            ' 0.
            fila = tabla.Rows.Count - 1

            For Each registro As DataRow In tabla.Rows
                Me.Grid.Rows(fila).Cells(0).Tag = CLng(registro(StringDecoder.GetString(-943717056)))
                fila = fila - 1
            Next
        End Using

        AppGlobals.SetFormCursor(Me.FindForm(), False)
        ' Starting the timer defers the detail load until the grid has been sized and shown, so
        ' only the rows actually displayed are queried.
        Me.RefreshTimer.Start()
        Me.Grid.ResumeLayout()
        AppGlobals.Functions.LimpiarMemoria()

        If Me.Grid.Rows.Count > 0 Then
            Me.Grid.Rows(0).Selected = True
        End If
    End Sub

#End Region

#Region "Cargar datos"
    ''' <summary>
    ''' Runs phase two. It builds one query for the pending rows on screen and writes the returned
    ''' fields into them, so a long list costs one detail query per pause rather than one query
    ''' covering every row.
    ''' </summary>
    Private Sub CargarInfoBasicaHitos()
        If Me.Grid.RowCount = 0 Then
            Return
        End If

        Dim i As Integer
        Dim filtro As String = StringDecoder.GetString(-943619432)

        ' DisplayedRowCount(True) also counts partially visible rows. Each pending ID is appended
        ' to the filter and copied into the row Tag, which is the key used to match results below.
        For i = Me.Grid.FirstDisplayedScrollingRowIndex To Me.Grid.FirstDisplayedScrollingRowIndex + Me.Grid.DisplayedRowCount(True) - 1
            If CLng(Me.Grid.Rows(i).Cells(0).Tag) > 0 Then
                filtro = filtro & StringDecoder.GetString(-943717017) & CLng(Me.Grid.Rows(i).Cells(0).Tag)
                Me.Grid.Rows(i).Tag = CLng(Me.Grid.Rows(i).Cells(0).Tag)
            End If
        Next

        ' The filter is finished with a Replace and a suffix and then compared with a fixed value.
        ' On a match the method returns without sending the detail query.
        filtro = filtro.Replace(StringDecoder.GetString(-943619339), StringDecoder.GetString(-943615553)) & StringDecoder.GetString(-943695351)

        If filtro = StringDecoder.GetString(-943616768) Then
            Return
        End If

        Using tabla As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943478073) & filtro, True)
            For Each registro As DataRow In tabla.Rows
                ' Each returned record is compared with every displayed row by its row Tag, so the
                ' work is returned records times visible rows.
                For fila As Integer = Me.Grid.FirstDisplayedScrollingRowIndex To Me.Grid.FirstDisplayedScrollingRowIndex + Me.Grid.DisplayedRowCount(True) - 1
                    If CLng(Me.Grid.Rows(fila).Tag) = CLng(registro(StringDecoder.GetString(-943717056))) Then
                        With Me.Grid.Rows(fila).Cells
                            ' The title, description and notes pass through
                            ' LicenseManager.DecodeCipherText before display. Description and
                            ' notes stay empty when their field is null.
                            Dim titulo As String = LicenseManager.DecodeCipherText(CStr(registro(StringDecoder.GetString(-943615849))))
                            Dim descripcion As String = String.Empty
                            Dim observaciones As String = String.Empty

                            ' The description is shown only when its field is present and a flag
                            ' field equals 1.
                            If Not registro.IsNull(StringDecoder.GetString(-943540263)) And CByte(registro(StringDecoder.GetString(-943677366))) = 1 Then
                                descripcion = LicenseManager.DecodeCipherText(CStr(registro(StringDecoder.GetString(-943540263))))
                            End If
                            If Not registro.IsNull(StringDecoder.GetString(-943539959)) Then
                                observaciones = LicenseManager.DecodeCipherText(CStr(registro(StringDecoder.GetString(-943539959))))
                            End If

                            Dim usuario1 As String = String.Empty
                            Dim usuario2 As String = String.Empty
                            Dim usuario3 As String = String.Empty

                            ' Each of the three user values uses its text field when that field is
                            ' present. Otherwise a negative number in a companion field selects a
                            ' language message by its negated value; for example, -4 looks up
                            ' message 4. Zero or a positive number leaves the value empty.
                            If Not registro.IsNull(StringDecoder.GetString(-943578305)) Then
                                usuario1 = CStr(registro(StringDecoder.GetString(-943578305)))
                            ElseIf CInt(registro(StringDecoder.GetString(-943662848))) < 0 Then
                                usuario1 = AppGlobals.Languages.MensajePantallaReferencia(StringDecoder.GetString(-943586444), StringDecoder.GetString(-943539944), -CInt(registro(StringDecoder.GetString(-943662848))), String.Empty)
                            End If

                            If Not registro.IsNull(StringDecoder.GetString(-943540369)) Then
                                usuario2 = CStr(registro(StringDecoder.GetString(-943540369)))
                            ElseIf CInt(registro(StringDecoder.GetString(-943717558))) < 0 Then
                                usuario2 = AppGlobals.Languages.MensajePantallaReferencia(StringDecoder.GetString(-943586444), StringDecoder.GetString(-943539944), -CInt(registro(StringDecoder.GetString(-943717558))), String.Empty)
                            End If

                            If Not registro.IsNull(StringDecoder.GetString(-943620165)) Then
                                usuario3 = CStr(registro(StringDecoder.GetString(-943620165)))
                            ElseIf CInt(registro(StringDecoder.GetString(-943652484))) < 0 Then
                                usuario3 = AppGlobals.Languages.MensajePantallaReferencia(StringDecoder.GetString(-943586444), StringDecoder.GetString(-943539944), -CInt(registro(StringDecoder.GetString(-943652484))), String.Empty)
                            End If

                            .Item(StringDecoder.GetString(-943615849)).Value = titulo
                            .Item(StringDecoder.GetString(-943539900)).Value = descripcion
                            .Item(StringDecoder.GetString(-943539859)).Value = observaciones
                            .Item(StringDecoder.GetString(-943578305)).Value = usuario1
                            .Item(StringDecoder.GetString(-943540606)).Value = usuario2
                            .Item(StringDecoder.GetString(-943576582)).Value = usuario3

                            ' Each date is written only when its user value is non-empty.
                            ' Otherwise that date cell keeps whatever it held before.
                            If usuario1.Length > 0 Then
                                .Item(StringDecoder.GetString(-943539844)).Value = registro(StringDecoder.GetString(-943714845))
                            End If
                            If usuario2.Length > 0 Then
                                .Item(StringDecoder.GetString(-943539826)).Value = registro(StringDecoder.GetString(-943714825))
                            End If
                            If usuario3.Length > 0 Then
                                .Item(StringDecoder.GetString(-943631150)).Value = registro(StringDecoder.GetString(-943706937))
                            End If

                            ' The status cell shows message 12 of the dgHitos texts when the flag
                            ' is 0, and message 13 for any other value.
                            If CByte(registro(StringDecoder.GetString(-943704759))) = 0 Then
                                .Item(StringDecoder.GetString(-943585024)).Value = AppGlobals.Languages.MensajePantallaReferencia(Nombre, "dgHitos", 12, String.Empty)
                            Else
                                .Item(StringDecoder.GetString(-943585024)).Value = AppGlobals.Languages.MensajePantallaReferencia(Nombre, "dgHitos", 13, String.Empty)
                            End If
                        End With

                        ' Clearing Cells(0).Tag marks the row as loaded, so later runs skip it
                        ' until ReloadRecords(False) marks it pending again. Rows whose IDs
                        ' returned no record keep their pending tag and are queried again next
                        ' time.
                        Me.Grid.Rows(fila).Cells(0).Tag = 0
                    End If
                Next
            Next
        End Using
    End Sub

#End Region

#Region "Temporizador"
    ''' <summary>
    ''' While the application-stopped flag is set, the tick is skipped and the timer keeps running,
    ''' so the load is retried later. Otherwise the timer stops, so each start produces one detail
    ''' load.
    ''' </summary>
    Private Sub RefreshTimer_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles RefreshTimer.Tick
        If AppGlobals.Connection.GeneralAplicacionDetenida Then
            Return
        End If

        Me.RefreshTimer.Stop()
        CargarInfoBasicaHitos()
    End Sub

    ''' <summary>
    ''' Restarting the timer on each scroll event delays the load until scrolling pauses for a full
    ''' interval, instead of querying at every intermediate position.
    ''' </summary>
    Private Sub Grid_Scroll(ByVal sender As Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles Grid.Scroll
        Me.RefreshTimer.Stop()
        Me.RefreshTimer.Start()
    End Sub

#End Region

#Region "Acciones en la grilla"

    ''' <summary>
    ''' Header cells report RowIndex -1 and are ignored.
    ''' </summary>
    Private Sub Grid_CellDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles Grid.CellDoubleClick
        If e.RowIndex >= 0 Then
            VerHito(False, dcTipoObjeto.SinDefinir)
        End If
    End Sub

    Private Sub Grid_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Grid.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                VerHito(False, dcTipoObjeto.SinDefinir)
                ' SuppressKeyPress keeps the grid from also handling Enter itself.
                e.SuppressKeyPress = True
        End Select
    End Sub

    ''' <summary>
    ''' With nuevo false, the ID comes from the grid and a result of 0 opens nothing. With nuevo
    ''' true, the form opens with ID 0. Navegar is handed to the opened form so it can step through
    ''' the grid.
    ''' </summary>
    Private Sub VerHito(ByVal nuevo As Boolean, ByVal tipoObjeto As dcTipoObjeto)
        Dim hitoID As Long

        If Not nuevo Then
            hitoID = AppGlobals.Functions.ItemID(Me.Grid)
            If hitoID = 0 Then
                Return
            End If
        Else
            hitoID = 0
        End If

        AppGlobals.OpenFormByName(StringDecoder.GetString(-943663171), laTransaccionID, hitoID, 30, 0, 0, 0, dcTipoObjeto.Hito, Nothing, Nothing, Nothing, New Fenleza.frmDatos.NavegacionHandler(AddressOf Navegar), False, 0, 0, 0)
    End Sub

    ''' <summary>
    ''' Moves the selection one row back (1) or forward (2) and reopens the record. cancelar starts
    ''' True and becomes False only after a move succeeds, so having no selection, being on the
    ''' first row with 1, or being on the last row with 2 all cancel. Any other direction reopens
    ''' the current row.
    ''' </summary>
    Private Sub Navegar(ByVal direccion As Byte, ByRef cancelar As Boolean)
        cancelar = True

        If Me.Grid.SelectedRows.Count = 0 Then
            Return
        End If

        Dim fila As Integer = Me.Grid.SelectedRows(0).Index

        Select Case direccion
            Case 1
                If fila - 1 < 0 Then
                    Return
                End If
                fila = fila - 1
            Case 2
                If fila + 1 > Me.Grid.RowCount - 1 Then
                    Return
                End If
                fila = fila + 1
        End Select

        Me.Grid.SelectedRows(0).Selected = False
        Me.Grid.Rows(fila).Selected = True

        ' Scrolls the new row into view the same way InsertTopRow does, ignoring failures.
        For Each celda As DataGridViewCell In Me.Grid.Rows(fila).Cells
            If celda.Visible Then
                Try
                    Me.Grid.FirstDisplayedCell = Me.Grid.Rows(fila).Cells(celda.ColumnIndex)
                Catch ex As Exception
                End Try
                Exit For
            End If
        Next

        VerHito(False, dcTipoObjeto.SinDefinir)
        cancelar = False
    End Sub

#End Region

#Region "ACCIONES EN LA REFERENCIA ACTIVA"

#Region "Elemento seleccionado"
    Public ReadOnly Property ElementoSeleccionado() As Long
        Get
            Return AppGlobals.Functions.ItemID(Me.Grid)
        End Get
    End Property

    Public Sub FocusGrid()
        AppGlobals.Functions.DarFoco(Me.Grid, False)
    End Sub
#End Region

#Region "Nombre"
    ''' <summary>
    ''' Used as the window key for language options, grid column setup and message lookups.
    ''' </summary>
    Public ReadOnly Property Nombre As String
        Get
            Return StringDecoder.GetString(-943478152)
        End Get
    End Property

#End Region

#End Region

End Class
