' Builds and maintains one extra grid per filter value next to the form's main grid from
' GetGrid(), for the work-order report form. The filters are celTotalFiltro objects, each owning a
' DataGridView in Filtro, and they live in the keyed, 1-based collection _filterTotals.
' GetOrCreateFilter looks a filter up by name, or builds it in alphabetical position with a fixed
' column layout, two numeric columns per _cellValues entry, and visibility driven by the
' ListaFases check list. AddSummaryRows appends total rows, and ResetFilters drops the main grid's
' last row and resets every filter. SetLayoutSuspended brackets bulk updates, while
' GetSelectedGrid and OpenReport pick the grid on the active tab and print it. The per-value
' column name prefix ties GetOrCreateFilter, AddSummaryRows and OpenReport together, so the names
' must stay in step across all three.
Imports DrataLor.Estructuras

Partial Public Class frm_rOrdenesTrabajo
    Inherits frmDatos

    ''' <summary>
    ''' Returns the filter for mNombre, creating and registering it on first request. mTipo (0, 1 or
    ''' 2) selects the reference numbers of two columns and which columns get hidden, and mOrdenar
    ''' asks for alphabetical placement. On both the create path and the lookup path, Revisado is
    ''' set to True on the returned filter before it is returned.
    ''' </summary>
    Private Function GetOrCreateFilter(mNombre As String, mTitulo As String, mTipo As Byte, mOrdenar As Boolean) As celTotalFiltro
        ' An empty name or title falls back to a system text from MostrarSistema. A Nothing
        ' argument would throw on .Length.
        If mNombre.Length = 0 Then
            mNombre = AppGlobals.Variables.MostrarSistema(StringDecoder.GetString(-943710376), 40)
        End If
        If mTitulo.Length = 0 Then
            mTitulo = AppGlobals.Variables.MostrarSistema(StringDecoder.GetString(-943710376), 40)
        End If
        ' Spaces become underscores before the lookup, so "A B" and "A_B" share one collection key
        ' and one filter.
        mNombre = mNombre.Replace(" "c, "_"c)
        Dim mTotal As celTotalFiltro
        If Not _filterTotals.Contains(mNombre.Replace(" "c, "_"c)) Then
            ' A position of -1 means append at the end. The same value is also passed to the
            ' celTotalFiltro constructor.
            Dim mPosicion As Integer = -1
            ' The loop starts at index 2 of the 1-based collection, so the first stored filter is
            ' never compared and keeps its place. The filter with the excluded name is never
            ' ordered itself and never serves as an insertion point.
            If mNombre <> StringDecoder.GetString(-943586312) And mOrdenar Then
                For i As Integer = 2 To _filterTotals.Count
                    ' Example: the filters at positions 2 and 3 are "B" and "D", and the new name
                    ' is "C". "B".CompareTo("C") is negative and "D" gives a positive result, so
                    ' mPosicion becomes 3 and "C" is inserted before "D". If no later name exists,
                    ' mPosicion stays -1. CompareTo is culture-sensitive.
                    If CType(_filterTotals(i), celTotalFiltro).NombreFiltro.CompareTo(mNombre) > 0 And CType(_filterTotals(i), celTotalFiltro).NombreFiltro <> StringDecoder.GetString(-943586312) Then
                        mPosicion = i
                        Exit For
                    End If
                Next
            End If
            mTotal = New celTotalFiltro(GetTabHost(), GetGrid(), mNombre, mTitulo, mPosicion)
            With mTotal
                ' The grid name set here is the same screen name later passed to
                ' MensajePantallaReferencia for the header texts.
                .Filtro.Name = StringDecoder.GetString(-943585506)
                ' Column order matters. ListaFases items address columns by position through their
                ' Tag, so adding, removing or reordering an AddGridColumn call shifts every later
                ' column under those items.
                AppGlobals.AddGridColumn(Nombre, .Filtro, StringDecoder.GetString(-943577612), 0, 16, DataGridViewContentAlignment.NotSet, tvTipoCampo.Icono, 0, String.Empty)
                AppGlobals.AddGridColumn(Nombre, .Filtro, StringDecoder.GetString(-943578082), 1, 60, DataGridViewContentAlignment.NotSet, tvTipoCampo.Texto, 0, String.Empty)
                AppGlobals.AddGridColumn(Nombre, .Filtro, StringDecoder.GetString(-943578080), 8, 120, DataGridViewContentAlignment.NotSet, tvTipoCampo.Texto, 0, String.Empty)
                AppGlobals.AddGridColumn(Nombre, .Filtro, StringDecoder.GetString(-943693669), 2, 60, DataGridViewContentAlignment.NotSet, tvTipoCampo.Texto, 0, String.Empty)
                ' mTipo 1 uses reference 38 for this column, and every other value uses 10.
                If mTipo = 1 Then
                    AppGlobals.AddGridColumn(Nombre, .Filtro, StringDecoder.GetString(-943642174), 38, 120, DataGridViewContentAlignment.NotSet, tvTipoCampo.Texto, 0, String.Empty)
                Else
                    AppGlobals.AddGridColumn(Nombre, .Filtro, StringDecoder.GetString(-943642174), 10, 120, DataGridViewContentAlignment.NotSet, tvTipoCampo.Texto, 0, String.Empty)
                End If
                AppGlobals.AddGridColumn(Nombre, .Filtro, StringDecoder.GetString(-943531561), 30, 120, DataGridViewContentAlignment.NotSet, tvTipoCampo.Texto, 0, String.Empty)
                ' For an mTipo outside 0 to 2, this column is not added at all, so every later
                ' column sits one position earlier.
                If mTipo = 1 Then
                    AppGlobals.AddGridColumn(Nombre, .Filtro, StringDecoder.GetString(-943531576), 28, 120, DataGridViewContentAlignment.NotSet, tvTipoCampo.Texto, 0, String.Empty)
                ElseIf mTipo = 0 Then
                    AppGlobals.AddGridColumn(Nombre, .Filtro, StringDecoder.GetString(-943531576), 31, 120, DataGridViewContentAlignment.NotSet, tvTipoCampo.Texto, 0, String.Empty)
                ElseIf mTipo = 2 Then
                    AppGlobals.AddGridColumn(Nombre, .Filtro, StringDecoder.GetString(-943531576), 0, 120, DataGridViewContentAlignment.NotSet, tvTipoCampo.Texto, 0, String.Empty)
                    ' For mTipo 2, the header joins the texts for references 28 and 31 (those used
                    ' by types 1 and 0) with a separator between them.
                    .Filtro.Columns(StringDecoder.GetString(-943545414)).HeaderText = AppGlobals.Languages.MensajePantallaReferencia(Nombre, StringDecoder.GetString(-943585506), 28, String.Empty) & StringDecoder.GetString(-943689454) & AppGlobals.Languages.MensajePantallaReferencia(Nombre, StringDecoder.GetString(-943585506), 31, String.Empty)
                End If
                AppGlobals.AddGridColumn(Nombre, .Filtro, StringDecoder.GetString(-943536556), 39, 80, DataGridViewContentAlignment.MiddleCenter, tvTipoCampo.Numero, 0, String.Empty)
                AppGlobals.AddGridColumn(Nombre, .Filtro, StringDecoder.GetString(-943692423), 13, 80, DataGridViewContentAlignment.MiddleCenter, tvTipoCampo.Texto, 0, String.Empty)
                AppGlobals.AddGridColumn(Nombre, .Filtro, StringDecoder.GetString(-943692747), 3, 80, DataGridViewContentAlignment.NotSet, tvTipoCampo.Texto, 0, String.Empty)
                AppGlobals.AddGridColumn(Nombre, .Filtro, StringDecoder.GetString(-943686942), 4, 200, DataGridViewContentAlignment.NotSet, tvTipoCampo.Texto, 0, String.Empty)
                AppGlobals.AddGridColumn(Nombre, .Filtro, StringDecoder.GetString(-943692643), 29, 100, DataGridViewContentAlignment.NotSet, tvTipoCampo.Texto, 0, String.Empty)
                AppGlobals.AddGridColumn(Nombre, .Filtro, StringDecoder.GetString(-943692250), 5, 100, DataGridViewContentAlignment.NotSet, tvTipoCampo.Texto, 0, String.Empty)
                AppGlobals.AddGridColumn(Nombre, .Filtro, StringDecoder.GetString(-943692287), 6, 120, DataGridViewContentAlignment.NotSet, tvTipoCampo.Texto, 0, String.Empty)
                AppGlobals.AddGridColumn(Nombre, .Filtro, StringDecoder.GetString(-943692269), 49, 60, DataGridViewContentAlignment.NotSet, tvTipoCampo.Texto, 0, String.Empty)
                AppGlobals.AddGridColumn(Nombre, .Filtro, StringDecoder.GetString(-943536519), 50, 60, DataGridViewContentAlignment.NotSet, tvTipoCampo.Texto, 0, String.Empty)
                AppGlobals.AddGridColumn(Nombre, .Filtro, StringDecoder.GetString(-943536512), 26, 125, DataGridViewContentAlignment.MiddleCenter, tvTipoCampo.FechaHora, 0, String.Empty)
                AppGlobals.AddGridColumn(Nombre, .Filtro, StringDecoder.GetString(-943584975), 9, 125, DataGridViewContentAlignment.MiddleCenter, tvTipoCampo.FechaHora, 0, String.Empty)
                AppGlobals.AddGridColumn(Nombre, .Filtro, StringDecoder.GetString(-943536481), 27, 125, DataGridViewContentAlignment.MiddleCenter, tvTipoCampo.FechaHora, 0, String.Empty)
                AppGlobals.AddGridColumn(Nombre, .Filtro, StringDecoder.GetString(-943536470), 47, 125, DataGridViewContentAlignment.MiddleCenter, tvTipoCampo.FechaHora, 0, String.Empty)
                AppGlobals.AddGridColumn(Nombre, .Filtro, StringDecoder.GetString(-943536455), 35, 125, DataGridViewContentAlignment.MiddleCenter, tvTipoCampo.FechaHora, 0, String.Empty)
                AppGlobals.AddGridColumn(Nombre, .Filtro, StringDecoder.GetString(-943693522), 11, 80, DataGridViewContentAlignment.NotSet, tvTipoCampo.Texto, 0, String.Empty)
                AppGlobals.AddGridColumn(Nombre, .Filtro, StringDecoder.GetString(-943536458), 48, 50, DataGridViewContentAlignment.NotSet, tvTipoCampo.Texto, 0, String.Empty)
                AppGlobals.AddGridColumn(Nombre, .Filtro, StringDecoder.GetString(-943531678), 12, 150, DataGridViewContentAlignment.NotSet, tvTipoCampo.Texto, 0, String.Empty)
                AppGlobals.AddGridColumn(Nombre, .Filtro, StringDecoder.GetString(-943531520), 56, 125, DataGridViewContentAlignment.MiddleCenter, tvTipoCampo.FechaHora, 0, String.Empty)
                AppGlobals.AddGridColumn(Nombre, .Filtro, StringDecoder.GetString(-943536420), 43, 125, DataGridViewContentAlignment.MiddleCenter, tvTipoCampo.FechaHora, 0, String.Empty)
                AppGlobals.AddGridColumn(Nombre, .Filtro, StringDecoder.GetString(-943642138), 15, 100, DataGridViewContentAlignment.MiddleCenter, tvTipoCampo.Texto, 0, String.Empty)
                AppGlobals.AddGridColumn(Nombre, .Filtro, StringDecoder.GetString(-943692050), 16, 120, DataGridViewContentAlignment.NotSet, tvTipoCampo.Texto, 0, String.Empty)
                AppGlobals.AddGridColumn(Nombre, .Filtro, StringDecoder.GetString(-943536405), 17, 125, DataGridViewContentAlignment.MiddleCenter, tvTipoCampo.FechaHora, 0, String.Empty)
                AppGlobals.AddGridColumn(Nombre, .Filtro, StringDecoder.GetString(-943536410), 48, 50, DataGridViewContentAlignment.NotSet, tvTipoCampo.Texto, 0, String.Empty)
                AppGlobals.AddGridColumn(Nombre, .Filtro, StringDecoder.GetString(-943531617), 19, 150, DataGridViewContentAlignment.NotSet, tvTipoCampo.Texto, 0, String.Empty)
                AppGlobals.AddGridColumn(Nombre, .Filtro, StringDecoder.GetString(-943586359), 45, 100, DataGridViewContentAlignment.MiddleCenter, tvTipoCampo.Texto, 0, String.Empty)
                AppGlobals.AddGridColumn(Nombre, .Filtro, StringDecoder.GetString(-943558027), 46, 100, DataGridViewContentAlignment.MiddleCenter, tvTipoCampo.Texto, 0, String.Empty)
                AppGlobals.AddGridColumn(Nombre, .Filtro, StringDecoder.GetString(-943642124), 20, 100, DataGridViewContentAlignment.MiddleCenter, tvTipoCampo.Texto, 0, String.Empty)
                AppGlobals.AddGridColumn(Nombre, .Filtro, StringDecoder.GetString(-943546208), 21, 100, DataGridViewContentAlignment.MiddleCenter, tvTipoCampo.Texto, 0, String.Empty)
                AppGlobals.AddGridColumn(Nombre, .Filtro, StringDecoder.GetString(-943546161), 22, 100, DataGridViewContentAlignment.MiddleCenter, tvTipoCampo.Texto, 0, String.Empty)
                AppGlobals.AddGridColumn(Nombre, .Filtro, StringDecoder.GetString(-943546134), 41, 100, DataGridViewContentAlignment.MiddleCenter, tvTipoCampo.Texto, 0, String.Empty)
                AppGlobals.AddGridColumn(Nombre, .Filtro, StringDecoder.GetString(-943537908), 32, 150, DataGridViewContentAlignment.NotSet, tvTipoCampo.Texto, 0, String.Empty)
                AppGlobals.AddGridColumn(Nombre, .Filtro, StringDecoder.GetString(-943537898), 33, 150, DataGridViewContentAlignment.NotSet, tvTipoCampo.Texto, 0, String.Empty)
                AppGlobals.AddGridColumn(Nombre, .Filtro, StringDecoder.GetString(-943557753), 44, 200, DataGridViewContentAlignment.NotSet, tvTipoCampo.Texto, 0, String.Empty)
                AppGlobals.AddGridColumn(Nombre, .Filtro, StringDecoder.GetString(-943537872), 34, 200, DataGridViewContentAlignment.NotSet, tvTipoCampo.Texto, 0, String.Empty)
                AppGlobals.AddGridColumn(Nombre, .Filtro, StringDecoder.GetString(-943566165), 36, 100, DataGridViewContentAlignment.MiddleCenter, tvTipoCampo.Fecha, 0, String.Empty)
                AppGlobals.AddGridColumn(Nombre, .Filtro, StringDecoder.GetString(-943692577), 51, 150, DataGridViewContentAlignment.NotSet, tvTipoCampo.Texto, 0, String.Empty)
                AppGlobals.AddGridColumn(Nombre, .Filtro, StringDecoder.GetString(-943537851), 37, 200, DataGridViewContentAlignment.NotSet, tvTipoCampo.Texto, 0, String.Empty)
                AppGlobals.AddGridColumn(Nombre, .Filtro, StringDecoder.GetString(-943693229), 40, 200, DataGridViewContentAlignment.NotSet, tvTipoCampo.Texto, 0, String.Empty)
                ' The optional columns come before the per-value columns, so toggling
                ' _showExtraColumns moves the positions of those.
                If _showExtraColumns Then
                    AppGlobals.AddGridColumn(Nombre, .Filtro, StringDecoder.GetString(-943537814), 52, 100, DataGridViewContentAlignment.MiddleCenter, tvTipoCampo.Texto, 0, String.Empty)
                    AppGlobals.AddGridColumn(Nombre, .Filtro, StringDecoder.GetString(-943649944), 53, 60, DataGridViewContentAlignment.MiddleCenter, tvTipoCampo.Texto, 0, String.Empty)
                    AppGlobals.AddGridColumn(Nombre, .Filtro, StringDecoder.GetString(-943537806), 54, 60, DataGridViewContentAlignment.MiddleCenter, tvTipoCampo.Texto, 0, String.Empty)
                    AppGlobals.AddGridColumn(Nombre, .Filtro, StringDecoder.GetString(-943537791), 55, 60, DataGridViewContentAlignment.MiddleCenter, tvTipoCampo.Texto, 0, String.Empty)
                End If
                ' Each _cellValues entry adds two right-aligned numeric columns named by a prefix
                ' plus Indice. The first header comes from ColN(1), and the second is a fixed
                ' referenced text. The second prefix is the one AddSummaryRows totals and
                ' OpenReport matches.
                For Each mValor As celValores In _cellValues
                    AppGlobals.AddGridColumn(Nombre, .Filtro, StringDecoder.GetString(-943679553) & CStr(mValor.Indice), 0, 100, DataGridViewContentAlignment.MiddleRight, tvTipoCampo.Numero, 0, mValor.ColN(1))
                    AppGlobals.AddGridColumn(Nombre, .Filtro, StringDecoder.GetString(-943545591) & CStr(mValor.Indice), 0, 100, DataGridViewContentAlignment.MiddleRight, tvTipoCampo.Numero, 0, AppGlobals.Languages.MensajePantallaReferencia(Nombre, StringDecoder.GetString(-943585506), 24, String.Empty))
                    ' The last two columns are the pair just added, and they get Indice as Tag.
                    ' Columns left without a Tag convert to 0 under CInt, so the later visibility
                    ' checks treat them as eligible to show.
                    .Filtro.Columns(.Filtro.ColumnCount - 1).Tag = mValor.Indice
                    .Filtro.Columns(.Filtro.ColumnCount - 2).Tag = mValor.Indice
                Next
                ' A Tag of -1 marks columns this filter type must hide: mTipo 0 hides two, and any
                ' other type hides one.
                If mTipo = 0 Then
                    .Filtro.Columns(StringDecoder.GetString(-943531561)).Tag = -1
                    .Filtro.Columns(StringDecoder.GetString(-943536556)).Tag = -1
                Else
                    .Filtro.Columns(StringDecoder.GetString(-943531342)).Tag = -1
                End If
                AddHandler .Filtro.CellDoubleClick, AddressOf OnGridCellClick
                AddHandler .Filtro.KeyDown, AddressOf OnReturnKeyPressed
                ' This pass hides every column marked -1 and leaves the others at whatever
                ' AddGridColumn set.
                For Each mColumna As DataGridViewColumn In .Filtro.Columns
                    If CInt(mColumna.Tag) = -1 Then
                        mColumna.Visible = False
                    End If
                Next
                ' Each ListaFases item's Tag is a column position, and Checked controls that
                ' column's visibility. A -1 column stays hidden even when checked. An item Tag at
                ' or beyond ColumnCount throws.
                For Each mItem As ListViewItem In ListaFases.Lista.Items
                    .Filtro.Columns(CInt(mItem.Tag)).Visible = mItem.Checked And CInt(.Filtro.Columns(CInt(mItem.Tag)).Tag) > -1
                    If .Filtro.Columns(CInt(mItem.Tag)).Name = StringDecoder.GetString(-943578082) Then
                        mTotal.Filtro.Columns(StringDecoder.GetString(-943578080)).Visible = False
                    End If
                Next
            End With
            ' Add with a Before index inserts at mPosicion and shifts that filter and the later
            ' ones back by one. A duplicate key cannot arise here because Contains was checked
            ' first.
            If mPosicion = -1 Then
                _filterTotals.Add(mTotal, mNombre)
            Else
                _filterTotals.Add(mTotal, mNombre, mPosicion)
            End If
        Else
            ' An existing filter is returned as-is; mTitulo, mTipo and mOrdenar are ignored on
            ' this path.
            mTotal = CType(_filterTotals(mNombre), celTotalFiltro)
        End If
        mTotal.Revisado = True
        Return mTotal
    End Function

    ''' <summary>
    ''' Returns the first control on the selected tab as a grid, or Nothing when the tab is empty.
    ''' With mSoloTotales set, only a grid whose Tag is 1 is returned. Or evaluates both sides, so
    ''' the Tag is converted even when mSoloTotales is False; an unset Tag converts to 0. A first
    ''' control that is not a DataGridView makes the cast throw.
    ''' </summary>
    Private Function GetSelectedGrid(mSoloTotales As Boolean) As DataGridView
        If GetTabHost().SelectedTab.Controls.Count = 0 Then
            Return Nothing
        End If
        Dim mControl As Control = GetTabHost().SelectedTab.Controls(0)
        If CByte(CType(mControl, DataGridView).Tag) = 1 Or Not mSoloTotales Then
            Return CType(mControl, DataGridView)
        End If
        Return Nothing
    End Function

    ''' <summary>
    ''' Mode 1 suspends layout on the main grid and every filter grid, and any other value resumes
    ''' them. WinForms counts nested SuspendLayout calls, so each suspend needs a matching resume or
    ''' layout stays frozen.
    ''' </summary>
    Private Sub SetLayoutSuspended(mModo As Byte)
        If mModo = 1 Then
            GetGrid().SuspendLayout()
        Else
            GetGrid().ResumeLayout()
        End If
        For Each mTotal As celTotalFiltro In _filterTotals
            If mModo = 1 Then
                mTotal.Filtro.SuspendLayout()
            Else
                mTotal.Filtro.ResumeLayout()
            End If
        Next
    End Sub

    ''' <summary>
    ''' Adds a total row to the main grid and to each filter grid, then has ProcesarColumnaSuma
    ''' total the listed columns into it.
    ''' </summary>
    Private Sub AddSummaryRows()
        AppGlobals.Functions.AgregarLineaSuma(GetGrid(), StringDecoder.GetString(-943586371), 0)
        ' The main grid starts from 15 fixed column names. ReDim Preserve grows the array by one
        ' slot per value entry, so entries with Indice 3 and 5 give 17 names, the last two ending
        ' in 3 and 5.
        Dim mColumnas As String() = {StringDecoder.GetString(-943706520), StringDecoder.GetString(-943546161), StringDecoder.GetString(-943546208), StringDecoder.GetString(-943642138), StringDecoder.GetString(-943642124), StringDecoder.GetString(-943546178), StringDecoder.GetString(-943546147), StringDecoder.GetString(-943546221), StringDecoder.GetString(-943570796), StringDecoder.GetString(-943546134), StringDecoder.GetString(-943546120), StringDecoder.GetString(-943586359), StringDecoder.GetString(-943586361), StringDecoder.GetString(-943558027), StringDecoder.GetString(-943558013)}
        For Each mValor As celValores In _cellValues
            ReDim Preserve mColumnas(mColumnas.Length)
            mColumnas(mColumnas.Length - 1) = StringDecoder.GetString(-943545591) & CStr(mValor.Indice)
        Next
        ' RowCount - 1 is read after AgregarLineaSuma has run, so the totals go into the grid's
        ' last row.
        AppGlobals.Functions.ProcesarColumnaSuma(GetGrid(), mColumnas, GetGrid().RowCount - 1, StringDecoder.GetString(-943586371), 0, Nothing)
        For Each mTotal As celTotalFiltro In _filterTotals
            ' The filter with the excluded name gets no total row, matching its exclusion from
            ' sorted placement.
            If mTotal.NombreFiltro <> StringDecoder.GetString(-943586312) Then
                AppGlobals.Functions.AgregarLineaSuma(mTotal.Filtro, StringDecoder.GetString(-943686942), 0)
                ' Filter grids total a shorter list: 7 fixed names plus one per value entry.
                Dim mColumnasFiltro As String() = {StringDecoder.GetString(-943546161), StringDecoder.GetString(-943546208), StringDecoder.GetString(-943642138), StringDecoder.GetString(-943642124), StringDecoder.GetString(-943546134), StringDecoder.GetString(-943586359), StringDecoder.GetString(-943558027)}
                For Each mValor As celValores In _cellValues
                    ReDim Preserve mColumnasFiltro(mColumnasFiltro.Length)
                    mColumnasFiltro(mColumnasFiltro.Length - 1) = StringDecoder.GetString(-943545591) & CStr(mValor.Indice)
                Next
                AppGlobals.Functions.ProcesarColumnaSuma(mTotal.Filtro, mColumnasFiltro, mTotal.Filtro.RowCount - 1, StringDecoder.GetString(-943693669), 0, Nothing)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Prints or previews mGrid, totalling selected columns and building a title from the report
    ''' name, the form text, the date range and the tab caption.
    ''' </summary>
    Private Sub OpenReport(mGrid As DataGridView)
        ' Besides the fixed names, any column whose name contains the per-value prefix is added.
        ' The check is Contains, so the prefix may appear anywhere in the name.
        Dim mColumnasSuma As String() = {StringDecoder.GetString(-943686942), StringDecoder.GetString(-943578080), StringDecoder.GetString(-943642174), StringDecoder.GetString(-943584975), StringDecoder.GetString(-943693522), StringDecoder.GetString(-943536405), StringDecoder.GetString(-943546161)}
        For Each mColumna As DataGridViewColumn In mGrid.Columns
            If mColumna.Name.Contains(StringDecoder.GetString(-943545591)) Then
                ReDim Preserve mColumnasSuma(mColumnasSuma.Length)
                mColumnasSuma(mColumnasSuma.Length - 1) = mColumna.Name
            End If
        Next
        ' The icon column added first by GetOrCreateFilter is left out of the printout.
        Dim mColumnasOcultas As String() = {StringDecoder.GetString(-943577612)}
        ' mGrid.Parent must be a TabPage, or the cast throws.
        Dim mTitulo As String = _reportProfile.NombreReporte & StringDecoder.GetString(-943718069) & Text & StringDecoder.GetString(-943584916) & GetDateSelector().RangoFecha & StringDecoder.GetString(-943711179) & CType(mGrid.Parent, TabPage).Text
        With mGrid.Columns
            Dim mAnchos(1) As Integer
            ' For a grid tagged 1, two columns take the widths of two other columns while
            ' printing. Their saved widths are put back once printing returns.
            If CByte(mGrid.Tag) = 1 Then
                mAnchos(0) = .Item(StringDecoder.GetString(-943531141)).Width
                mAnchos(1) = .Item(StringDecoder.GetString(-943686466)).Width
                .Item(StringDecoder.GetString(-943531141)).Width = .Item(StringDecoder.GetString(-943545565)).Width
                .Item(StringDecoder.GetString(-943686466)).Width = .Item(StringDecoder.GetString(-943545550)).Width
            End If
            ' Using disposes the printer once PrintOrPreview returns, and the widths are restored
            ' only after that.
            Using mImpresion As New GridPrinter(mGrid, mTitulo, Empresa, True, mColumnasSuma, mColumnasOcultas, False)
                mImpresion.PrintOrPreview(AddressOf GeneralHabilitado, Me)
            End Using
            If CByte(mGrid.Tag) = 1 Then
                .Item(StringDecoder.GetString(-943531141)).Width = mAnchos(0)
                .Item(StringDecoder.GetString(-943686466)).Width = mAnchos(1)
            End If
        End With
    End Sub

    ''' <summary>
    ''' Removes one row from the main grid, which is the last row and the one AddSummaryRows fills.
    ''' The guard keeps RowCount from going negative on an empty grid. Each filter is then reset
    ''' through Reiniciar.
    ''' </summary>
    Private Sub ResetFilters()
        If GetGrid().RowCount > 0 Then
            GetGrid().RowCount -= 1
        End If
        For Each mTotal As celTotalFiltro In _filterTotals
            mTotal.Reiniciar()
        Next
    End Sub
End Class
