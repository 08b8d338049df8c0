' Lays out a user control made of a toolbar and an index grid, whose buttons and columns depend on
' the control's Name as read through Nombre. CargarOpcionesVentana loads window options through
' the language object, then has ConfigurarControles build the toolbar and grid only while they are
' still empty, so repeat calls add nothing. Toolbar clicks are routed by item Name to
' EjecutarAccion, while a double-click or Enter on the grid goes to AbrirSeleccionado. Grid rows
' carry a Long id in Tag, which ScroolHastaItem uses to find an existing row or append a new one.
Imports DrataLor
Imports DrataLor.Estructuras

Partial Public NotInheritable Class ObjectListControl4
    Protected _objectType As dcTipoObjeto
    Protected _pendingRefresh As Boolean = False
    Protected _currentObjectId As Long

    Public Sub New()
        ' Double buffering with all painting done in WM_PAINT under user paint reduces flicker;
        ' UpdateStyles applies these flags before the designer-created controls exist.
        Me.SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.UserPaint Or ControlStyles.DoubleBuffer, True)
        UpdateStyles()

        Me.InitializeComponent()
    End Sub
    Public Sub inicializar(bUsarBusqueda As Boolean, lTituloBusquedas As Long, lTituloFiltros As Long, lTituloIndice As Long, tipoObjeto As dcTipoObjeto)
        Me._objectType = tipoObjeto
        Me._currentObjectId = lTituloBusquedas
    End Sub

    Public Sub CargarOpcionesVentana()
        Dim idiomas As clsIdiomas = AppGlobals.Languages
        Call idiomas.CargarOpcionesVentana(Me, Capas.enCapa.Presentacion, Me.Nombre, False, True, Nothing, True, Nothing)

        ' Boton_Click is passed as the callback that ConfigurarControles attaches to the next and
        ' previous buttons.
        Me.ConfigurarControles(AddressOf Boton_Click)
    End Sub
    Private Sub ConfigurarControles(ByRef lCallBack As EventHandler)
        Me.SuspendLayout()
        ' Checking for an empty toolbar prevents duplicate buttons when CargarOpcionesVentana runs
        ' more than once; for any name other than glbT0_ListadoVertical, only the first separator
        ' is added and the toolbar is then hidden.
        If Me.ToolStrip_Botones.Items.Count = 0 Then
            AppGlobals.AddToolStripSeparator(Me.ToolStrip_Botones, glbT0_ToolBar, String.Empty)

            Select Case Me.Nombre
                Case glbT0_ListadoVertical
                    Call AppGlobals.AddToolStripButton(Me.Nombre, Me.ToolStrip_Botones, glbT0_Verticl_Accion, 1, glbT0_Verticl_Accion, String.Empty, 0L, AddressOf Boton_Click, String.Empty, 1)
                Case Else
                    Me.ToolStrip_Botones.Visible = False
            End Select

            Select Case Me.Nombre
                Case glbT0_ListadoVertical
                    AppGlobals.AddToolStripSeparator(Me.ToolStrip_Botones, glbT0_Verticl_Separador, String.Empty)

                    Call AppGlobals.AddToolStripButton(String.Empty, Me.ToolStrip_Botones, glbT0_Verticl_Siguiente, 12, glbT0_Verticl_Siguiente, String.Empty, 0L, lCallBack, String.Empty, 1)
                    Call AppGlobals.AddToolStripButton(String.Empty, Me.ToolStrip_Botones, glbT0_Verticl_Anterior, 13, glbT0_Verticl_Anterior, String.Empty, 0L, lCallBack, String.Empty, 1)
            End Select

        End If

        ' Columns are built only on an empty grid; because LimpiarListado clears the columns, the
        ' next configuration rebuilds them. For the vertical listing the three columns are 100,
        ' 300 and 80 wide, 480 in total.
        If Me.DataGridView_Indice.Columns.Count = 0 Then
            Select Case Me.Nombre
                Case glbT0_ListadoVertical
                    AppGlobals.AddGridColumn(Me.Nombre, Me.DataGridView_Indice, glbT0_Verticl_Titulo, 1, 100, DataGridViewContentAlignment.BottomLeft, tvTipoCampo.enCadena, HorizontalAlignment.Left, String.Empty)

                    AppGlobals.AddGridColumn(Me.Nombre, Me.DataGridView_Indice, GlbT0_Verticl_Descripcion, 2, 300, DataGridViewContentAlignment.BottomLeft, tvTipoCampo.enCadena, HorizontalAlignment.Left, String.Empty)

                    AppGlobals.AddGridColumn(Me.Nombre, Me.DataGridView_Indice, GlbT0_Verticl_Item_No, 3, 80, DataGridViewContentAlignment.BottomCenter, tvTipoCampo.enCadena, HorizontalAlignment.Left, String.Empty)

                Case Else
                    Me.DataGridView_Indice.Visible = False
            End Select
        End If

        Me.ResumeLayout()
    End Sub

    Protected Sub Boton_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        ' The sender is cast to ToolStripItem, so a sender of any other type throws
        ' InvalidCastException; the item's Name, given when the button was added, selects the
        ' action.
        Call Me.EjecutarAccion(DirectCast(sender, ToolStripItem).Name)
    End Sub
    Protected Sub EjecutarAccion(ByVal cAccion As String)
        If Me.IsDisposed Then Exit Sub
    End Sub

    Protected Sub AbrirSeleccionado()
    End Sub

    Public Sub LimpiarListado()
        Dim i As Integer

        ' Nothing happens unless _pendingRefresh is set, and the flag is cleared first so each
        ' pending refresh clears the grid once.
        If _pendingRefresh = False Then Exit Sub

        _pendingRefresh = False
        For i = 0 To Me.DataGridView_Indice.RowCount - 1
            Me.DataGridView_Indice.Rows(i).Dispose()
        Next
        Me.DataGridView_Indice.Rows.Clear()
        Me.DataGridView_Indice.Columns.Clear()
    End Sub
    Public ReadOnly Property Nombre() As String
        Get
            Return Me.Name
        End Get
    End Property
    Protected Sub ScroolHastaItem(ByVal lID As Long, ByRef oRowSeleccionada As DataGridViewRow)
        Dim row As DataGridViewRow
        ' Rows are searched in order by Tag; a row whose Tag is Nothing converts to 0, so it
        ' matches an id of 0.
        For Each row In Me.DataGridView_Indice.Rows
            If CType(row.Tag, Long) = lID Then
                oRowSeleccionada = row
                Exit Sub
            End If
        Next

        ' When no row matches, one row is appended by raising RowCount, scrolled into view as the
        ' first displayed cell, and tagged with lID so a later call with the same id finds it.
        ' Example: with 5 rows, RowCount becomes 6 and the row at index 5 is returned.
        Me.DataGridView_Indice.RowCount = Me.DataGridView_Indice.RowCount + 1
        Me.DataGridView_Indice.FirstDisplayedCell = Me.DataGridView_Indice.Rows(Me.DataGridView_Indice.RowCount - 1).Cells(0)

        oRowSeleccionada = Me.DataGridView_Indice.Rows(Me.DataGridView_Indice.RowCount - 1)
        oRowSeleccionada.Tag = lID
    End Sub
    Public ReadOnly Property ElementoSeleccionado() As Long
        Get
            Return AppGlobals.Functions.ItemID(Me.DataGridView_Indice)
        End Get
    End Property
    Private Sub DataGridView_Indice_CellDoubleClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles DataGridView_Indice.CellDoubleClick
        ' Clicks on the column header give a RowIndex of -1 and are ignored.
        If e.RowIndex < 0 Then Exit Sub

        Me.AbrirSeleccionado()
    End Sub
    Private Sub DataGridView_Indice_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles DataGridView_Indice.KeyDown

        Select Case e.KeyCode
            Case Keys.Enter
                Me.AbrirSeleccionado()
                ' SuppressKeyPress stops the grid's own Enter handling, which would otherwise move
                ' the selection to the next row.
                e.SuppressKeyPress = True
        End Select

    End Sub
    Public Sub EnfocarListado()
        AppGlobals.Functions.DarFoco(Me.DataGridView_Indice, False)
    End Sub
End Class
