' Fills the selection form either as a term-filtered list or as a grid, from database queries or
' from fixed numeric ranges. List loaders follow one sequence: split the search text with
' CadenaBuscar, call BeginReload(True), test each row's strings with ContainsAllTerms and, in most
' loaders, IsExcluded, add matching rows with AddRow keyed by the row's id column, then call
' EndReload and RefreshListView with the same search text and terms. Grid loaders instead set
' GetResultsGrid's RowCount to the row count, write the text into cell 0, attach a celValores
' holding the id and text to each row's Tag, and end with FillGrid(String.Empty). Queries are
' built by joining decoded resource fragments with _currentId, _cityFilter or both, so those
' fields decide what each loader returns.
Option Explicit On

Imports DrataLor.Estructuras
Imports MySql.Data.MySqlClient


Partial Public Class frmSeleccionGeneral
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Mode 2 runs no query and only splits the search text again before calling RefreshListView.
    ''' Any other mode value reloads the list from a query first.
    ''' </summary>
    Private Sub RefreshFilteredList(ByVal searchText As String, ByVal mode As Byte)
        Dim row As DataRow
        Dim terms() As String = {}
        If mode = 2 Then
            CadenaBuscar(searchText, terms)
            RefreshListView(searchText, terms)
        Else
            ' The query places _currentId and _cityFilter between three decoded fragments. The
            ' table is disposed at End Using, after EndReload has run.
            Using dtb As DataTable = AppUtilities.Connection.Consultar(ResourceStringDecoder.GetString(1884990573) & _currentId & ResourceStringDecoder.GetString(1884983933) & _cityFilter & ResourceStringDecoder.GetString(1884952375), True)
                CadenaBuscar(searchText, terms)
                ' BeginReload(True) before the loop and EndReload after it enclose every AddRow
                ' call, as in the other list loaders. New AddRow calls belong inside that pair.
                BeginReload(True)
                For Each row In dtb.Rows
                    ' tmp keeps a decoded resource default when the column is null, so the fifth
                    ' value is never DBNull. Otherwise the column is passed through
                    ' SecurityProbe.DecodeText.
                    Dim tmp As String = ResourceStringDecoder.GetString(1884990817)
                    If row.IsNull(ResourceStringDecoder.GetString(1884990839)) = False Then tmp = SecurityProbe.DecodeText(row(ResourceStringDecoder.GetString(1884990839)))
                    ' The same five-value array is tested against the terms and passed to AddRow,
                    ' so the order here is also the order AddRow receives.
                    Dim vals() As String = {row(ResourceStringDecoder.GetString(1884990790)), row(ResourceStringDecoder.GetString(1884948583)), row(ResourceStringDecoder.GetString(1884955010)), row(ResourceStringDecoder.GetString(1884952821)), tmp}
                    ' A row is added only when both calls return exactly 1. AndAlso skips
                    ' IsExcluded when the terms do not all match.
                    If ContainsAllTerms(vals, terms) = 1 AndAlso IsExcluded(row(ResourceStringDecoder.GetString(1884948574))) = 1 Then
                        AddRow(row(ResourceStringDecoder.GetString(1884948574)), vals, String.Empty, String.Empty)
                    End If
                Next
                EndReload()
            End Using
            ' RefreshListView runs after the table is disposed and receives the same terms array
            ' that was used for filtering.
            RefreshListView(searchText, terms)
        End If
    End Sub
    ''' <summary>
    ''' Follows the same load sequence as the query branch of RefreshFilteredList, but each row
    ''' offers two values: one raw column and one passed through SecurityProbe.DecodeText.
    ''' </summary>
    Private Sub LoadMatchingItems(ByVal searchText As String)
        Dim terms() As String = {}
        Using dtb As DataTable = AppUtilities.Connection.Consultar(ResourceStringDecoder.GetString(1884990803) & _currentId & ResourceStringDecoder.GetString(1884987045) & _cityFilter, True)
            Dim row As DataRow
            CadenaBuscar(searchText, terms)
            BeginReload(True)
            For Each row In dtb.Rows
                Dim vals() As String = {row(ResourceStringDecoder.GetString(1884948583)), SecurityProbe.DecodeText(row(ResourceStringDecoder.GetString(1884964624)))}
                If ContainsAllTerms(vals, terms) = 1 AndAlso IsExcluded(row(ResourceStringDecoder.GetString(1884948574))) = 1 Then
                    AddRow(row(ResourceStringDecoder.GetString(1884948574)), vals, String.Empty, String.Empty)
                End If
            Next
            EndReload()
        End Using
        RefreshListView(searchText, terms)
    End Sub
    ''' <summary>
    ''' Mode 1 builds a grouped, term-filtered list. Any other mode puts every row of a query into
    ''' the grid, with no term or IsExcluded check.
    ''' </summary>
    Private Sub PopulateGrid(ByVal searchText As String, ByVal mode As Byte)
        If mode = 1 Then
            Dim row As DataRow
            Dim terms() As String = {}
            Dim con As String = String.Empty
            ' When ShowInactive is True, the query uses only _cityFilter. Otherwise _currentId is
            ' added as well, so the returned set depends on this flag.
            If ShowInactive = True Then
                con = ResourceStringDecoder.GetString(1884990746) & _cityFilter
            Else
                con = ResourceStringDecoder.GetString(1884990044) & _currentId & ResourceStringDecoder.GetString(1884990357) & _cityFilter
            End If
            Using dtb As DataTable = AppUtilities.Connection.Consultar(con, True)
                CadenaBuscar(searchText, terms)
                BeginReload(True)
                For Each row In dtb.Rows
                    Dim vals() As String = {row(ResourceStringDecoder.GetString(1884949251))}
                    If ContainsAllTerms(vals, terms) = 1 AndAlso IsExcluded(row(ResourceStringDecoder.GetString(1884948574))) = 1 Then
                        ' Each matching row tries to register a group whose key is a decoded
                        ' prefix plus its numeric group column as CLng, with decoded header text.
                        ' For example, group column 42 gives prefix & "42". Any exception from Add
                        ' is swallowed, so AddRow below still runs.
                        Try
                            GetListView().Groups.Add(ResourceStringDecoder.GetString(1884979473) & CLng(row(ResourceStringDecoder.GetString(1884990322))), SecurityProbe.DecodeText(row(ResourceStringDecoder.GetString(1884990278))))
                        Catch
                        End Try
                        ' The third AddRow argument is built exactly like the group key above.
                        ' Keep the two expressions identical so they continue to match.
                        AddRow(row(ResourceStringDecoder.GetString(1884948574)), vals, ResourceStringDecoder.GetString(1884979473) & CLng(row(ResourceStringDecoder.GetString(1884990322))), String.Empty)
                    End If
                Next
                EndReload()
            End Using
            RefreshListView(searchText, terms)
        Else
            Using dtb As DataTable = AppUtilities.Connection.Consultar(ResourceStringDecoder.GetString(1884990300) & _currentId & ResourceStringDecoder.GetString(1884990357) & _cityFilter, True)
                ' RowCount is set before the loop, so each index that intRowNew reaches already
                ' exists. A 3-row table gives rows 0, 1 and 2.
                GetResultsGrid().RowCount = dtb.Rows.Count
                Dim intRowNew As Integer = 0
                For Each tRowRead As DataRow In dtb.Rows
                    ' The column is assigned to a String by implicit conversion, so a DBNull here
                    ' throws InvalidCastException.
                    Dim tmp As String = tRowRead(ResourceStringDecoder.GetString(1884949251))
                    GetResultsGrid().Rows(intRowNew).Cells(0).Value = tmp
                    ' The Tag holds the id and the same text in a celValores, and its remaining
                    ' six fields are empty strings.
                    GetResultsGrid().Rows(intRowNew).Tag = New celValores(tRowRead(ResourceStringDecoder.GetString(1884948574)), tRowRead(ResourceStringDecoder.GetString(1884949251)), String.Empty, String.Empty, String.Empty, String.Empty, String.Empty, String.Empty)
                    intRowNew += 1
                Next
            End Using
            ' FillGrid receives an empty string rather than searchText, so this branch ignores the
            ' search text.
            FillGrid(String.Empty)
        End If
    End Sub
    ''' <summary>
    ''' Differs from LoadGridSummary only in the number 15 placed between the second and third query
    ''' fragments. The rows go straight from the query into the grid with no term or IsExcluded
    ''' filtering.
    ''' </summary>
    Private Sub LoadGridWithDetails()
        Using dbr As DataTable = AppUtilities.Connection.Consultar(ResourceStringDecoder.GetString(1884989673) & _currentId & ResourceStringDecoder.GetString(1884989596) & 15 & ResourceStringDecoder.GetString(1884989552) & _cityFilter & ResourceStringDecoder.GetString(1884989448), True)
            GetResultsGrid().RowCount = dbr.Rows.Count
            Dim intRowNew As Integer = 0
            For Each dRow As DataRow In dbr.Rows
                Dim tmp As String = dRow(ResourceStringDecoder.GetString(1884964624))
                GetResultsGrid().Rows(intRowNew).Cells(0).Value = tmp
                GetResultsGrid().Rows(intRowNew).Tag = New celValores(dRow(ResourceStringDecoder.GetString(1884948574)), dRow(ResourceStringDecoder.GetString(1884964624)), String.Empty, String.Empty, String.Empty, String.Empty, String.Empty, String.Empty)
                intRowNew += 1
            Next
        End Using
        FillGrid(String.Empty)
    End Sub
    Private Sub LoadGridSummary()
        ' Uses the same query shape as LoadGridWithDetails, with 1 in place of 15.
        Using dbr As DataTable = AppUtilities.Connection.Consultar(ResourceStringDecoder.GetString(1884989673) & _currentId & ResourceStringDecoder.GetString(1884989596) & 1 & ResourceStringDecoder.GetString(1884989552) & _cityFilter & ResourceStringDecoder.GetString(1884989448), True)
            GetResultsGrid().RowCount = dbr.Rows.Count
            Dim intRowNew As Integer = 0
            For Each dRow As DataRow In dbr.Rows
                Dim tmp As String = dRow(ResourceStringDecoder.GetString(1884964624))
                GetResultsGrid().Rows(intRowNew).Cells(0).Value = tmp
                GetResultsGrid().Rows(intRowNew).Tag = New celValores(dRow(ResourceStringDecoder.GetString(1884948574)), dRow(ResourceStringDecoder.GetString(1884964624)), String.Empty, String.Empty, String.Empty, String.Empty, String.Empty, String.Empty)
                intRowNew += 1
            Next
        End Using
        FillGrid(String.Empty)
    End Sub
    ''' <summary>
    ''' The query uses _currentId but not _cityFilter. The only searchable value is the decoded text
    ''' column.
    ''' </summary>
    Private Sub AddMatchingEntries(ByVal searchText As String)
        Dim terms() As String = {}
        Using dtb As DataTable = AppUtilities.Connection.Consultar(ResourceStringDecoder.GetString(1884989891) & _currentId & ResourceStringDecoder.GetString(1884947190), True)
            Dim row As DataRow
            CadenaBuscar(searchText, terms)
            BeginReload(True)
            For Each row In dtb.Rows
                Dim vals() As String = {SecurityProbe.DecodeText(row(ResourceStringDecoder.GetString(1884949251)))}
                If ContainsAllTerms(vals, terms) = 1 AndAlso IsExcluded(row(ResourceStringDecoder.GetString(1884948574))) = 1 Then
                    AddRow(row(ResourceStringDecoder.GetString(1884948574)), vals, String.Empty, String.Empty)
                End If
            Next
            EndReload()
        End Using
        RefreshListView(searchText, terms)
    End Sub
    Private Sub LoadGridOrFilter(ByVal searchText As String)
        ' This query uses _cityFilter but not _currentId. The number of rows returned decides
        ' which view is filled.
        Using dbr As DataTable = AppUtilities.Connection.Consultar(ResourceStringDecoder.GetString(1884989887) & _cityFilter & ResourceStringDecoder.GetString(1884989760), True)
            ' Up to 15 rows go straight into the sorted grid, and searchText is not used. With 16
            ' or more rows, the term-filtered list is used instead: 15 rows fill the grid, while
            ' 16 take the list branch.
            If dbr.Rows.Count < 16 Then
                GetResultsGrid().RowCount = dbr.Rows.Count
                Dim intRowNew As Integer = 0
                Dim str As String
                For Each dRow As DataRow In dbr.Rows
                    ' When the flag column equals 1, the text is a decoded resource string passed
                    ' to DataQueries.PadStringToLength with 28, instead of the row's own decoded
                    ' column. CByte throws if the column is DBNull or outside 0 to 255.
                    If CByte(dRow(ResourceStringDecoder.GetString(1884948583))) = 1 Then
                        str = DataQueries.PadStringToLength(ResourceStringDecoder.GetString(1884964851), 28)
                    Else
                        str = SecurityProbe.DecodeText(dRow(ResourceStringDecoder.GetString(1884949251)))
                    End If
                    GetResultsGrid().Rows(intRowNew).Cells(0).Value = str
                    ' The Tag stores the same string as the cell, so flagged rows carry the padded
                    ' text rather than the row's column.
                    GetResultsGrid().Rows(intRowNew).Tag = New celValores(dRow(ResourceStringDecoder.GetString(1884948574)), str, String.Empty, String.Empty, String.Empty, String.Empty, String.Empty, String.Empty)
                    intRowNew += 1
                Next
                ' Sorting runs after all cells and Tags are written, and orders rows ascending by
                ' the cell 0 text.
                GetResultsGrid().Sort(GetResultsGrid().Columns(0), System.ComponentModel.ListSortDirection.Ascending)
                FillGrid(String.Empty)
            Else
                Dim terms() As String = {}
                CadenaBuscar(searchText, terms)
                BeginReload(True)
                For Each dRow As DataRow In dbr.Rows
                    Dim tmp As String
                    If CByte(dRow(ResourceStringDecoder.GetString(1884948583))) = 1 Then
                        tmp = DataQueries.PadStringToLength(ResourceStringDecoder.GetString(1884964851), 28)
                    Else
                        tmp = SecurityProbe.DecodeText(dRow(ResourceStringDecoder.GetString(1884949251)))
                    End If
                    Dim vals() As String = {tmp}
                    ' This branch checks only ContainsAllTerms. Unlike the other list loaders, it
                    ' has no IsExcluded test.
                    If ContainsAllTerms(vals, terms) = 1 Then
                        AddRow(dRow(ResourceStringDecoder.GetString(1884948574)), vals, String.Empty, String.Empty)
                    End If
                Next
                EndReload()
                RefreshListView(searchText, terms)
            End If
        End Using
    End Sub
    Private Sub LoadGridRows()
        Dim intRowNew As Integer
        ' Uses _currentId only. The decoded text goes into both the cell and the Tag.
        Using dbr As DataTable = AppUtilities.Connection.Consultar(ResourceStringDecoder.GetString(1884989740) & _currentId & ResourceStringDecoder.GetString(1884989166), True)
            GetResultsGrid().RowCount = dbr.Rows.Count
            intRowNew = 0
            For Each dRow As DataRow In dbr.Rows
                Dim tmp As String = SecurityProbe.DecodeText(dRow(ResourceStringDecoder.GetString(1884949251)))
                GetResultsGrid().Rows(intRowNew).Cells(0).Value = tmp
                GetResultsGrid().Rows(intRowNew).Tag = New celValores(dRow(ResourceStringDecoder.GetString(1884948574)), tmp, String.Empty, String.Empty, String.Empty, String.Empty, String.Empty, String.Empty)
                intRowNew += 1
            Next
        End Using
        FillGrid(String.Empty)
    End Sub
    Private Sub LoadGridConcatenated()
        Using dbr As DataTable = AppUtilities.Connection.Consultar(ResourceStringDecoder.GetString(1884989136) & _currentId & ResourceStringDecoder.GetString(1884989166), True)
            GetResultsGrid().RowCount = dbr.Rows.Count
            Dim intRowNew As Integer = 0
            For Each dRow As DataRow In dbr.Rows
                ' The cell text joins three columns, each converted with CStr, using two decoded
                ' separators. No DecodeText is applied, and a DBNull in any of the three columns
                ' makes CStr throw.
                Dim tmp As String = CStr(dRow(ResourceStringDecoder.GetString(1884949251))) & ResourceStringDecoder.GetString(1884989084) & CStr(dRow(ResourceStringDecoder.GetString(1884948593))) & ResourceStringDecoder.GetString(1884953947) & CStr(dRow(ResourceStringDecoder.GetString(1884952821)))
                GetResultsGrid().Rows(intRowNew).Cells(0).Value = tmp
                GetResultsGrid().Rows(intRowNew).Tag = New celValores(dRow(ResourceStringDecoder.GetString(1884948574)), tmp, String.Empty, String.Empty, String.Empty, String.Empty, String.Empty, String.Empty)
                intRowNew += 1
            Next
        End Using
        FillGrid(String.Empty)
    End Sub
    Private Sub LoadGridSimple()
        ' Uses both fields plus a closing fragment. The raw text column is shown without any
        ' filtering.
        Using dbr As DataTable = AppUtilities.Connection.Consultar(ResourceStringDecoder.GetString(1884989029) & _currentId & ResourceStringDecoder.GetString(1884987045) & _cityFilter & ResourceStringDecoder.GetString(1884988967), True)
            GetResultsGrid().RowCount = dbr.Rows.Count
            Dim intRowNew As Integer = 0
            For Each dRow As DataRow In dbr.Rows
                Dim tmp As String = dRow(ResourceStringDecoder.GetString(1884949251))
                GetResultsGrid().Rows(intRowNew).Cells(0).Value = tmp
                GetResultsGrid().Rows(intRowNew).Tag = New celValores(dRow(ResourceStringDecoder.GetString(1884948574)), tmp, String.Empty, String.Empty, String.Empty, String.Empty, String.Empty, String.Empty)
                intRowNew += 1
            Next
        End Using
        FillGrid(String.Empty)
    End Sub
    ''' <summary>
    ''' Both modes run the identical query. Mode 1 filters into the list with ContainsAllTerms and
    ''' then IsExcluded, while any other mode loads every row into the grid.
    ''' </summary>
    Private Sub PopulateGroupsOrGrid(ByVal searchText As String, ByVal mode As Byte)
        If mode = 1 Then
            Dim terms() As String = {}
            Using dtb As DataTable = AppUtilities.Connection.Consultar(ResourceStringDecoder.GetString(1884988987) & _currentId & ResourceStringDecoder.GetString(1884985734), True)
                Dim row As DataRow
                CadenaBuscar(searchText, terms)
                BeginReload(True)
                For Each row In dtb.Rows
                    Dim vals() As String = {row(ResourceStringDecoder.GetString(1884949251))}
                    If ContainsAllTerms(vals, terms) = 1 Then
                        If IsExcluded(row(ResourceStringDecoder.GetString(1884948574))) = 1 Then
                            AddRow(row(ResourceStringDecoder.GetString(1884948574)), vals, String.Empty, String.Empty)
                        End If
                    End If
                Next
                EndReload()
            End Using
            RefreshListView(searchText, terms)
        Else
            Using dtb As DataTable = AppUtilities.Connection.Consultar(ResourceStringDecoder.GetString(1884988987) & _currentId & ResourceStringDecoder.GetString(1884985734), True)
                GetResultsGrid().RowCount = dtb.Rows.Count
                Dim intRowNew As Integer = 0
                For Each dRow As DataRow In dtb.Rows
                    Dim tmp As String = dRow(ResourceStringDecoder.GetString(1884949251))
                    GetResultsGrid().Rows(intRowNew).Cells(0).Value = tmp
                    GetResultsGrid().Rows(intRowNew).Tag = New celValores(dRow(ResourceStringDecoder.GetString(1884948574)), tmp, String.Empty, String.Empty, String.Empty, String.Empty, String.Empty, String.Empty)
                    intRowNew += 1
                Next
            End Using
            FillGrid(String.Empty)
        End If
    End Sub
    ''' <summary>
    ''' Candidates come from fixed numbers, not a query. Of i from 1 to 100, only 1, 2, 5 and 7
    ''' match the Case, so at most four rows are added, each keyed by i with text from
    ''' AppUtilities.GetMessage for i.
    ''' </summary>
    Private Sub AddCodeEntries(ByVal searchText As String)
        Dim terms() As String = {}
        CadenaBuscar(searchText, terms)
        BeginReload(True)
        For i As Integer = 1 To 100
            Select Case i
                Case 1, 2, 5, 7
                    Dim vals() As String = {AppUtilities.GetMessage(ResourceStringDecoder.GetString(1884970971), ResourceStringDecoder.GetString(1884989437), i, String.Empty)}
                    If ContainsAllTerms(vals, terms) = 1 Then
                        If IsExcluded(i) = 1 Then
                            AddRow(i, vals, String.Empty, String.Empty)
                        End If
                    End If
            End Select
        Next
        EndReload()
        RefreshListView(searchText, terms)
    End Sub
    Private Sub AddOffsetEntries(ByVal searchText As String)
        Dim terms() As String = {}
        CadenaBuscar(searchText, terms)
        BeginReload(True)
        For i As Integer = 1 To 100
            Select Case i
                Case 1, 2, 5, 7
                    ' The message is looked up with i + 10 while the row id stays i. For example,
                    ' i = 5 shows the message for 15 but is checked by IsExcluded and added as 5.
                    Dim vals() As String = {AppUtilities.GetMessage(ResourceStringDecoder.GetString(1884970971), ResourceStringDecoder.GetString(1884989437), i + 10, String.Empty)}
                    If ContainsAllTerms(vals, terms) = 1 Then
                        If IsExcluded(i) = 1 Then
                            AddRow(i, vals, String.Empty, String.Empty)
                        End If
                    End If
            End Select
        Next
        EndReload()
        RefreshListView(searchText, terms)
    End Sub
    Private Sub AddShortEntries(ByVal searchText As String)
        Dim terms() As String = {}
        CadenaBuscar(searchText, terms)
        BeginReload(True)
        ' Every i from 1 to 3 matches the Case, so all three are candidates. The second GetMessage
        ' argument uses a different decoded string than the two loaders above.
        For i As Integer = 1 To 3
            Select Case i
                Case 1, 2, 3
                    Dim vals() As String = {AppUtilities.GetMessage(ResourceStringDecoder.GetString(1884970971), ResourceStringDecoder.GetString(1884989395), i, String.Empty)}
                    If ContainsAllTerms(vals, terms) = 1 Then
                        If IsExcluded(i) = 1 Then
                            AddRow(i, vals, String.Empty, String.Empty)
                        End If
                    End If
            End Select
        Next
        EndReload()
        RefreshListView(searchText, terms)
    End Sub
    ''' <summary>
    ''' Adds 700 groups, with no BeginReload or EndReload around them. Each key joins the same
    ''' decoded prefix that PopulateGrid uses for group keys with i from 1 to 700, and each header
    ''' comes from DataQueries.FormatLongMessage(i). For example, i = 12 gives the key prefix &amp;
    ''' "12".
    ''' </summary>
    Private Sub AddGroupRange()
        For i As Integer = 1 To 700
            GetListView().Groups.Add(ResourceStringDecoder.GetString(1884979473) & i, DataQueries.FormatLongMessage(i))
        Next
    End Sub
End Class
