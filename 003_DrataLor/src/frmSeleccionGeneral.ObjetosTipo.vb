' Fills the form's list view and results grid with records read through
' AppUtilities.Connection.Consultar, with queries built from _currentId and, in several cases,
' _cityFilter. The list loaders follow one order: query, CadenaBuscar to clean and split the
' search text, BeginReload, AddRow for each row that passes ContainsAllTerms and IsExcluded,
' EndReload, then RefreshListView. RefreshListView rebuilds the visible list from the result list,
' which AddMatchingItems filters again, then adds the fixed list and, while the grid is empty, the
' search list. Enter or a double click on the list passes the selection to ConfirmSelection.
Imports DrataLor.Estructuras

Partial Public Class frmSeleccionGeneral
    Inherits System.Windows.Forms.Form

#Region "Metodos"
    ''' <summary>
    ''' Obtiene los registros del tipo de objeto indicado desde la base de datos y los agrega a la vista de contenidos.
    ''' </summary>
    Private Sub LoadItemsByType(ByVal searchText As String, ByVal objectType As dcTipoObjeto)
        Dim values() As String, groupRow As DataRow, itemRow As DataRow
        Dim groupName As String, words() As String = {}

        ' Groups are created only for non-product types. Each group's key is a fixed prefix plus
        ' the record's id column, and its header comes from the name column. Item rows later look
        ' up their group with the same prefix plus one of their own columns.
        If objectType <> dcTipoObjeto.Producto Then
            Using groupTable As DataTable = AppUtilities.Connection.Consultar(ResourceStringDecoder.GetString(1884985154) & CStr(_currentId) & ResourceStringDecoder.GetString(1884948619) & CStr(CInt(objectType)) & ResourceStringDecoder.GetString(1884985092), True)
                For Each groupRow In groupTable.Rows
                    GetListView().Groups.Add(ResourceStringDecoder.GetString(1884979473) & CStr(groupRow.Item(ResourceStringDecoder.GetString(1884948574))), CStr(groupRow.Item(ResourceStringDecoder.GetString(1884949251))))
                Next
            End Using
        End If

        ' Item rows for the same _currentId and object type are read whether or not groups were
        ' created above.
        Using itemTable As DataTable = AppUtilities.Connection.Consultar(ResourceStringDecoder.GetString(1884984563) & CStr(_currentId) & ResourceStringDecoder.GetString(1884948619) & CStr(CInt(objectType)) & ResourceStringDecoder.GetString(1884986180) & _cityFilter & ResourceStringDecoder.GetString(1884984457), True)

            'reemplazar caracteres problematicos 
            CadenaBuscar(searchText, words)
            ' Rows are added only between BeginReload(True) and EndReload, so every loader
            ' brackets its loop with this pair.
            BeginReload(True)

            For Each itemRow In itemTable.Rows
                ' Reset on every row so a failed lookup never keeps the previous row's header.
                groupName = String.Empty
                'Agrupa o no
                Try
                    ' The string indexer of ListView.Groups returns Nothing for an unknown key, so
                    ' .Header then throws and the row gets an empty group name. For products no
                    ' groups exist, so every row ends up here.
                    groupName = GetListView().Groups(ResourceStringDecoder.GetString(1884979473) & CStr(itemRow.Item(ResourceStringDecoder.GetString(1884954826)))).Header
                Catch ex As Exception
                    groupName = String.Empty
                End Try

                'Compara la cadena con los caracteres dentro de la tabla
                values = {CStr(itemRow.Item(ResourceStringDecoder.GetString(1884948583))), CStr(itemRow.Item(ResourceStringDecoder.GetString(1884949251))), CStr(itemRow.Item(ResourceStringDecoder.GetString(1884954826))), CStr(itemRow.Item(ResourceStringDecoder.GetString(1884948660))), groupName}

                ' The group header is the fifth value, so it takes part in the ContainsAllTerms
                ' check along with the row's own columns. Both checks must return 1. AddRow gets
                ' the same prefixed key used for the groups, even when no such group was added.
                If ContainsAllTerms(values, words) = 1 AndAlso IsExcluded(CLng(itemRow.Item(ResourceStringDecoder.GetString(1884948574)))) = 1 Then
                    AddRow(CLng(itemRow.Item(ResourceStringDecoder.GetString(1884948574))), values, ResourceStringDecoder.GetString(1884979473) & CStr(itemRow.Item(ResourceStringDecoder.GetString(1884954826))), String.Empty)
                End If
            Next

            EndReload()
        End Using
        ' searchText here is already the cleaned, lower-cased text, because CadenaBuscar writes
        ' back through ByRef into this parameter.
        RefreshListView(searchText, words)
    End Sub

    '# Apartado para tener acceso a los metodos de busqueda generales
    ''' <summary>
    ''' Selecciona los datos de la base de datos y los agrega a la vista.
    ''' </summary>
    Private Sub SearchItems(ByVal searchText As String)
        Dim values() As String, row As DataRow
        Dim words() As String = {}, sql As String = String.Empty

        ' An empty search skips the query and only redraws the list with no words.
        If searchText = String.Empty Then
            RefreshListView(searchText, words)
            Return
        End If

        'obtener los datos de la consulta
        sql = ResourceStringDecoder.GetString(1884984425) & _cityFilter & ResourceStringDecoder.GetString(1884952397) & CStr(_currentId) & ResourceStringDecoder.GetString(1884984689)

        Using resultTable As DataTable = AppUtilities.Connection.Consultar(sql, True)

            CadenaBuscar(searchText, words)
            BeginReload(True)

            For Each row In resultTable.Rows
                ' The third column goes through SecurityProbe.DecodeText before it is matched or
                ' shown.
                values = {CStr(row.Item(ResourceStringDecoder.GetString(1884984620))), CStr(row.Item(ResourceStringDecoder.GetString(1884949261))), SecurityProbe.DecodeText(CStr(row.Item(ResourceStringDecoder.GetString(1884949251))))}

                'Compara la cadena con los caracteres dentro de la tabla
                If ContainsAllTerms(values, words) = 1 AndAlso IsExcluded(CLng(row.Item(ResourceStringDecoder.GetString(1884948574)))) = 1 Then
                    'agregara al listview si no esta
                    AddRow(CLng(row.Item(ResourceStringDecoder.GetString(1884948574))), values, String.Empty, String.Empty)
                End If
            Next

            EndReload()
        End Using

        RefreshListView(searchText, words)
    End Sub

    ''' <summary>
    ''' Muestra los contenidos con fecha de la base de datos en la vista
    ''' </summary>
    Private Sub SearchByDate(ByVal searchText As String)
        Dim values() As String, row As DataRow, words() As String = {}

        'obtener los datos de la consulta
        Using dateTable As DataTable = AppUtilities.Connection.Consultar(ResourceStringDecoder.GetString(1884984632) & _cityFilter & ResourceStringDecoder.GetString(1884951757) & CStr(_currentId) & ResourceStringDecoder.GetString(1884983971), True)

            'reemplazar caracteres problematicos
            CadenaBuscar(searchText, words)
            BeginReload(True)

            For Each row In dateTable.Rows
                ' Matching runs on the displayed strings. The first column is a long turned into
                ' text by DataQueries.FormatLongMessage, and the date is formatted as
                ' tvTipoCampo.Fecha, so words are compared against the formatted date, not the raw
                ' value.
                values = {DataQueries.FormatLongMessage(CLng(row.Item(ResourceStringDecoder.GetString(1884949261)))), CStr(row.Item(ResourceStringDecoder.GetString(1884984620))), AppUtilities.FormatFieldValue(CDate(row.Item(ResourceStringDecoder.GetString(1884960725))), tvTipoCampo.Fecha, 0, True, False)}

                'Compara la cadena con los caracteres dentro de la tabla
                If ContainsAllTerms(values, words) = 1 AndAlso IsExcluded(CLng(row.Item(ResourceStringDecoder.GetString(1884948574)))) = 1 Then
                    'agregara al listview si no esta
                    AddRow(CLng(row.Item(ResourceStringDecoder.GetString(1884948574))), values, String.Empty, String.Empty)
                End If
            Next

            EndReload()
        End Using

        RefreshListView(searchText, words)
    End Sub

    ''' <summary>
    ''' Muestra lista de contenidos en la vista, utilizado para listas simples, los cuales solo necesitan el nombre.
    ''' </summary>
    Private Sub SearchByName2(ByVal searchText As String)
        Dim row As DataRow, words() As String = {}

        'obtener los datos de la consulta
        Using nameTable As DataTable = AppUtilities.Connection.Consultar(ResourceStringDecoder.GetString(1884983995) & CStr(_currentId) & ResourceStringDecoder.GetString(1884983933) & _cityFilter & ResourceStringDecoder.GetString(1884985734), True)

            'reemplazar caracteres problematicos
            CadenaBuscar(searchText, words)
            BeginReload(True)

            For Each row In nameTable.Rows
                ' Only the name column is kept, so each row both shows and matches on that single
                ' value.
                Dim values() As String = {CStr(row.Item(ResourceStringDecoder.GetString(1884949251)))}

                'Compara la cadena con los caracteres dentro de la tabla
                If ContainsAllTerms(values, words) = 1 AndAlso IsExcluded(CLng(row.Item(ResourceStringDecoder.GetString(1884948574)))) = 1 Then
                    'agregara al listview si no esta
                    AddRow(CLng(row.Item(ResourceStringDecoder.GetString(1884948574))), values, String.Empty, String.Empty)
                End If
            Next

            EndReload()
        End Using
        RefreshListView(searchText, words)
    End Sub

    ''' <summary>
    ''' Mode 1 loads ticket or work-order records into the list view. Any other mode fills the
    ''' results grid from the same name query that SearchByName2 uses and then calls FillGrid.
    ''' </summary>
    Private Sub FillObjectGrid(ByVal searchText As String, ByVal objectType As dcTipoObjeto, ByVal mode As Byte)
        Dim objectRow As DataRow, gridRow As DataRow

        If mode = 1 Then
            Dim words() As String = {}, sql As String = String.Empty

            'preparar consulta
            Select Case objectType
                Case dcTipoObjeto.TicketAtencion
                    ' These two queries are identical except for the last number appended: 1 for
                    ' tickets and 2 for work orders.
                    sql = ResourceStringDecoder.GetString(1884983881) & CStr(_currentId) & ResourceStringDecoder.GetString(1884948619) & CStr(CByte(7)) & ResourceStringDecoder.GetString(1884966560) & CStr(CByte(3)) & ResourceStringDecoder.GetString(1884974521) & CStr(CByte(1)) & ResourceStringDecoder.GetString(1884985734)

                Case dcTipoObjeto.OrdenTrabajo
                    sql = ResourceStringDecoder.GetString(1884983881) & CStr(_currentId) & ResourceStringDecoder.GetString(1884948619) & CStr(CByte(7)) & ResourceStringDecoder.GetString(1884966560) & CStr(CByte(3)) & ResourceStringDecoder.GetString(1884974521) & CStr(CByte(2)) & ResourceStringDecoder.GetString(1884985734)
            End Select

            Using objectTable As DataTable = AppUtilities.Connection.Consultar(sql, True)

                CadenaBuscar(searchText, words)
                BeginReload(True)

                For Each objectRow In objectTable.Rows
                    Dim values() As String = {CStr(objectRow.Item(ResourceStringDecoder.GetString(1884949251)))}
                    If ContainsAllTerms(values, words) = 1 AndAlso IsExcluded(CLng(objectRow.Item(ResourceStringDecoder.GetString(1884948574)))) = 1 Then
                        'agregara al listview si no esta
                        AddRow(CLng(objectRow.Item(ResourceStringDecoder.GetString(1884948574))), values, String.Empty, String.Empty)
                    End If
                Next
                EndReload()
            End Using
            RefreshListView(searchText, words)
        Else
            Using gridTable As DataTable = AppUtilities.Connection.Consultar(ResourceStringDecoder.GetString(1884983995) & CStr(_currentId) & ResourceStringDecoder.GetString(1884983933) & _cityFilter & ResourceStringDecoder.GetString(1884985734), True)
                ' RowCount is set before the loop so Rows(rowIndex) already exists for each
                ' record. For example, three table rows fill grid rows 0, 1 and 2 in table order.
                GetResultsGrid().RowCount = gridTable.Rows.Count
                Dim rowIndex As Integer = 0

                For Each gridRow In gridTable.Rows
                    Dim rowName As String = CStr(gridRow.Item(ResourceStringDecoder.GetString(1884949251)))
                    GetResultsGrid().Rows(rowIndex).Cells(0).Value = rowName
                    ' The Tag keeps the record id with the name in a celValores and leaves the six
                    ' remaining text slots empty.
                    GetResultsGrid().Rows(rowIndex).Tag = New celValores(CLng(gridRow.Item(ResourceStringDecoder.GetString(1884948574))), CStr(gridRow.Item(ResourceStringDecoder.GetString(1884949251))), String.Empty, String.Empty, String.Empty, String.Empty, String.Empty, String.Empty)
                    rowIndex += 1
                Next
            End Using
            ' Once the grid holds rows, RefreshListView stops adding the search list's rows.
            FillGrid(String.Empty)
        End If
    End Sub

    ''' <summary>
    ''' Muestra los contenidos en la vista.
    ''' </summary>
    Private Sub RefreshListView(ByVal searchText As String, ByVal words() As String)
        Dim value As celValores
        ' Surrounding spaces are removed here; the words used for matching come from the caller.
        searchText = searchText.Trim()
        Dim item As ListViewItem

        Dim view As ListView = GetListView()
        ' BeginUpdate holds redrawing until EndUpdate below, and Clear makes every call rebuild
        ' the list from scratch.
        view.BeginUpdate()
        view.Items.Clear()

        AddMatchingItems(words)

        ' Fixed-list items are added after the matching results without checking the search words,
        ' so they show for every search. So are the caller's rows (the search list) while the grid
        ' is empty; a grid that FillGrid filled holds them, and its rows are the matching results.
        Dim fixedRows As New ArrayList(GetFixedList().Items)
        ' The ArrayList copy lets both lists be walked in one loop: fixed rows first, then search
        ' rows.
        If GetResultsGrid().RowCount = 0 Then fixedRows.AddRange(GetSearchList().Items)
        For Each value In fixedRows
            Dim newItem As New ListViewItem()
            item = newItem
            ' Columns 1 to 5 become the item text and four subitems.
            item.Text = value(1)
            item.SubItems.Add(value(2))
            item.SubItems.Add(value(3))
            item.SubItems.Add(value(4))
            item.SubItems.Add(value(5))
            If value.Imagen <> String.Empty Then item.ImageKey = value.Imagen
            ' Fixed rows without a group stay ungrouped, unlike AddMatchingItems, which puts them
            ' in the first group.
            If value.Grupo <> String.Empty Then item.Group = GetListView().Groups.Item(value.Grupo)

            ' The Tag copies the index and the five columns so the item still carries its record
            ' after the list is rebuilt.
            item.Tag = New celValores(value.Indice, value.Columna(1), _
                                    value.Columna(2), _
                                    value.Columna(3), _
                                    value.Columna(4), _
                                    value.Columna(5), String.Empty, String.Empty)
            item = Nothing
            view.Items.Add(newItem)
            newItem = Nothing
        Next

        ' The first item is selected so a selection exists as soon as the list shows anything.
        If view.Items.Count > 0 Then
            view.Items.Item(0).Selected = True
        End If

        view.EndUpdate()

        'pintar
        GetTopPanel().Visible = True
        ' The list panel is docked to fill before it is made visible.
        GetListPanel().Dock = DockStyle.Fill
        GetListPanel().Visible = True

        view = Nothing
    End Sub

    ''' <summary>
    ''' Agrega a la vista los resultados que contienen las palabras buscadas.
    ''' </summary>
    Private Sub AddMatchingItems(ByVal words() As String)
        Dim value As celValores
        Dim terms() As String
        Dim item As ListViewItem, newItem As ListViewItem

        Dim view As ListView = GetListView()

        ' Each call starts again from the full result list, so clearing the view earlier never
        ' loses stored results.
        For Each value In GetResultList().Items
            ' Only the first column is matched here, although the loaders matched on every column
            ' when they filled the list.
            terms = {value(1)}

            If ContainsAllTerms(terms, words) = 1 AndAlso IsExcluded(value.Indice) = 1 Then
                newItem = New ListViewItem()
                item = newItem
                item.Text = value(1)
                item.SubItems.Add(value(2))
                item.SubItems.Add(value(3))
                item.SubItems.Add(value(4))
                item.SubItems.Add(value(5))
                If value.Imagen <> String.Empty Then item.ImageKey = value.Imagen
                ' A named group is used when set; otherwise the item goes into the first group if
                ' the view has any, and stays ungrouped if it has none.
                If value.Grupo <> String.Empty Then
                    item.Group = GetListView().Groups.Item(value.Grupo)
                ElseIf GetListView().Groups.Count > 0 Then
                    item.Group = GetListView().Groups.Item(0)
                End If

                item.Tag = New celValores(value.Indice, value(1), value(2), value(3), value(4), value(5), String.Empty, String.Empty)
                item = Nothing
                view.Items.Add(newItem)
                newItem = Nothing
            End If
        Next

        view = Nothing
    End Sub

    ''' <summary>
    ''' Limpia la cadena de busqueda y la separa en palabras.
    ''' </summary>
    Public Sub CadenaBuscar(ByRef Cadena As String, ByRef Palabras() As String)
        ' Empty input returns before anything is assigned, so the caller's Palabras stays as it
        ' was, an empty array in every caller here.
        If Cadena.Length = 0 Then Return

        ' Example: "  Foo\Bar " is trimmed to "Foo\Bar", the backslash becomes a space ("Foo
        ' Bar"), and the result is lower-cased to "foo bar". Two further substrings are also
        ' removed.
        Cadena = Cadena.Trim().Replace(ResourceStringDecoder.GetString(1884953947), String.Empty).Replace("\"c, " "c).Replace(ResourceStringDecoder.GetString(1884950235), String.Empty).ToLower()
        ' The Visual Basic Split function returns an empty string for each pair of adjacent
        ' delimiters, so Palabras can hold empty entries.
        Palabras = Split(Cadena, ResourceStringDecoder.GetString(1884948380))
    End Sub
#End Region

#Region "Eventos"
    Private Sub OnListDoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles _listView.DoubleClick
        ' A double click confirms the selection the same way Enter does.
        ConfirmSelection()
    End Sub
    Private Sub OnListKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles _listView.KeyDown
        Dim pressedKey As Keys = e.KeyData

        ' Enter confirms like a double click. SuppressKeyPress stops the key from being passed on
        ' to the list's own handling.
        If pressedKey = Keys.Enter Then
            ConfirmSelection()
            e.SuppressKeyPress = True
        End If
    End Sub

#End Region
End Class
