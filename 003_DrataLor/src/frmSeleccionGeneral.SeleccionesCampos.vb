Imports DrataLor.Estructuras

Partial Public Class frmSeleccionGeneral
    Inherits Form

#Region "Variables generales"
#End Region

#Region "Funciones y subrutinas generales"

    ''' <summary>
    ''' Fills the grouped list with one kind of record: it adds two groups, builds a query from
    ''' ShowInactive and allTypes, keeps each row that matches every search term and passes the
    ''' IsExcluded check, and finally calls RefreshListView. Every row accepted here goes into the
    ''' second group added below; this method puts no rows into the first group.
    ''' </summary>
    Private Sub LoadSelections(ByVal searchText As String, ByVal allTypes As Boolean)
        '****************************************************
        'Prepara la carga de acuerdo al tipo de selección
        '****************************************************
        Dim terms(-1) As String
        ' The groups must exist before AddRow runs, because AddRow names its target group by the
        ' same key string given here as the first argument to Groups.Add.
        GetListView().Groups.Add(ResourceStringDecoder.GetString(1884979387), AppUtilities.GetMessage(Nombre, ResourceStringDecoder.GetString(1884964851), 6, String.Empty))
        GetListView().Groups.Add(ResourceStringDecoder.GetString(1884979332), AppUtilities.GetMessage(Nombre, ResourceStringDecoder.GetString(1884964851), 5, String.Empty))

        Dim filter As String = String.Empty
        ' ShowInactive only picks which of two filter fragments is appended to the query; the rest
        ' of the query does not depend on it.
        If ShowInactive = True Then
            filter = ResourceStringDecoder.GetString(1884979298)
        Else
            filter = ResourceStringDecoder.GetString(1884979341)
        End If

        Dim query As String = String.Empty
        ' When allTypes is true the query carries only the filter. Otherwise _currentId is placed
        ' between two fixed fragments, and a closing fragment follows the filter, so the results
        ' are limited to the current record.
        If allTypes Then
            query = ResourceStringDecoder.GetString(1884979324) & filter
        Else
            query = ResourceStringDecoder.GetString(1884979218) & _currentId & ResourceStringDecoder.GetString(1884979492) & filter & ResourceStringDecoder.GetString(1884979506)
        End If

        ' The Using block disposes the table when the loop ends, even if a cast inside it throws.
        ' terms starts as a zero-length array and goes to CadenaBuscar with searchText before any
        ' row is tested against it.
        Using table As DataTable = AppUtilities.Connection.Consultar(query, True)
            Call CadenaBuscar(searchText, terms)
            ' BeginReload(True) and EndReload bracket every AddRow call, and RefreshListView runs
            ' only after EndReload, so any new list-loading method should keep that order.
            Call BeginReload(True)
            For Each row As DataRow In table.Rows
                Dim values(1) As String
                ' Both shown values go through SecurityProbe.DecodeText first, so the search terms
                ' are matched against the decoded text and not the stored form. A DBNull in either
                ' column makes CStr throw.
                values(0) = SecurityProbe.DecodeText(CStr(row(ResourceStringDecoder.GetString(1884949261))))
                values(1) = SecurityProbe.DecodeText(CStr(row(ResourceStringDecoder.GetString(1884964624))))

                ' When the byte column is 0, a message is appended to the first value before
                ' matching. A search term can therefore hit that appended text as well as the
                ' stored value.
                If CByte(row(ResourceStringDecoder.GetString(1884972686))) = 0 Then values(0) &= ResourceStringDecoder.GetString(1884948380) & AppUtilities.GetMessage(ResourceStringDecoder.GetString(1884970971), ResourceStringDecoder.GetString(1884964851), 5, String.Empty)

                ' ContainsAllTerms and IsExcluded both return numeric flags. A row reaches AddRow
                ' only when both return 1; any other value drops the row without notice.
                If ContainsAllTerms(values, terms) = 1 Then
                    If IsExcluded(CLng(row(ResourceStringDecoder.GetString(1884948574)))) = 1 Then
                        ' The id column is read twice, once for the IsExcluded check and once for
                        ' AddRow, so both see the same Long value.
                        Call AddRow(CLng(row(ResourceStringDecoder.GetString(1884948574))), values, ResourceStringDecoder.GetString(1884979332), String.Empty)
                    End If
                End If
            Next
            Call EndReload()
        End Using

        ' RefreshListView gets the same terms array that filtered the rows, so it works with the
        ' same split of searchText.
        Call RefreshListView(searchText, terms)
    End Sub

    ''' <summary>
    ''' mode 1 fills the grouped list view and returns early. Any other mode value fills the results
    ''' grid from a second query. Both queries use _currentId and _cityFilter in the same positions.
    ''' </summary>
    Private Sub LoadFields(ByVal searchText As String, ByVal mode As Byte)
        '****************************************************
        'Aplica los filtros de acuerdo al tipo de selección
        '****************************************************
        If mode = 1 Then
            ' terms is used only by the mode-1 path; the grid path below does no term matching.
            Dim terms(-1) As String
            With GetListView().Groups
                ' The first two groups have fixed keys. Each later key is a common prefix plus a
                ' number, and for most of them that same number is the message index passed to
                ' GetMessage. AddRow uses this to pick a group directly from the row's type value.
                .Add(ResourceStringDecoder.GetString(1884979463), AppUtilities.GetMessage(ResourceStringDecoder.GetString(1884970971), ResourceStringDecoder.GetString(1884964851), 36, String.Empty))
                .Add(ResourceStringDecoder.GetString(1884979387), AppUtilities.GetMessage(Nombre, ResourceStringDecoder.GetString(1884975370), 27, String.Empty))

                .Add(ResourceStringDecoder.GetString(1884979473) & CStr(12), AppUtilities.GetMessage(ResourceStringDecoder.GetString(1884972144), ResourceStringDecoder.GetString(1884972144), 12, String.Empty))
                .Add(ResourceStringDecoder.GetString(1884979473) & CStr(8), AppUtilities.GetMessage(ResourceStringDecoder.GetString(1884972144), ResourceStringDecoder.GetString(1884972144), 8, String.Empty))
                .Add(ResourceStringDecoder.GetString(1884979473) & CStr(4), AppUtilities.GetMessage(ResourceStringDecoder.GetString(1884972144), ResourceStringDecoder.GetString(1884972144), 4, String.Empty))
                .Add(ResourceStringDecoder.GetString(1884979473) & CStr(3), AppUtilities.GetMessage(ResourceStringDecoder.GetString(1884972144), ResourceStringDecoder.GetString(1884972144), 3, String.Empty))
                .Add(ResourceStringDecoder.GetString(1884979473) & CStr(11), AppUtilities.GetMessage(ResourceStringDecoder.GetString(1884972144), ResourceStringDecoder.GetString(1884972144), 11, String.Empty))
                ' Keys 10010 and 10011 are not message indexes. Each joins message 9 with a
                ' separator and then message 1 or 2. They hold the type-9 rows that the loop
                ' splits apart by adding 10001 or 10002.
                .Add(ResourceStringDecoder.GetString(1884979473) & CStr(10010), AppUtilities.GetMessage(ResourceStringDecoder.GetString(1884972144), ResourceStringDecoder.GetString(1884972144), 9, String.Empty) & ResourceStringDecoder.GetString(1884968693) & AppUtilities.GetMessage(Nombre, ResourceStringDecoder.GetString(1884964851), 1, String.Empty))
                .Add(ResourceStringDecoder.GetString(1884979473) & CStr(10011), AppUtilities.GetMessage(ResourceStringDecoder.GetString(1884972144), ResourceStringDecoder.GetString(1884972144), 9, String.Empty) & ResourceStringDecoder.GetString(1884968693) & AppUtilities.GetMessage(Nombre, ResourceStringDecoder.GetString(1884964851), 2, String.Empty))
                .Add(ResourceStringDecoder.GetString(1884979473) & CStr(13), AppUtilities.GetMessage(ResourceStringDecoder.GetString(1884972144), ResourceStringDecoder.GetString(1884972144), 13, String.Empty))
                .Add(ResourceStringDecoder.GetString(1884979473) & CStr(2), AppUtilities.GetMessage(ResourceStringDecoder.GetString(1884972144), ResourceStringDecoder.GetString(1884972144), 2, String.Empty))
                .Add(ResourceStringDecoder.GetString(1884979473) & CStr(5), AppUtilities.GetMessage(ResourceStringDecoder.GetString(1884972144), ResourceStringDecoder.GetString(1884972144), 5, String.Empty))
                .Add(ResourceStringDecoder.GetString(1884979473) & CStr(6), AppUtilities.GetMessage(ResourceStringDecoder.GetString(1884972144), ResourceStringDecoder.GetString(1884972144), 6, String.Empty))
                .Add(ResourceStringDecoder.GetString(1884979473) & CStr(1), AppUtilities.GetMessage(ResourceStringDecoder.GetString(1884972144), ResourceStringDecoder.GetString(1884972144), 1, String.Empty))
                .Add(ResourceStringDecoder.GetString(1884979473) & CStr(14), AppUtilities.GetMessage(ResourceStringDecoder.GetString(1884972144), ResourceStringDecoder.GetString(1884972144), 14, String.Empty))
                .Add(ResourceStringDecoder.GetString(1884979473) & CStr(15), AppUtilities.GetMessage(ResourceStringDecoder.GetString(1884972144), ResourceStringDecoder.GetString(1884972144), 15, String.Empty))
                .Add(ResourceStringDecoder.GetString(1884979473) & CStr(16), AppUtilities.GetMessage(ResourceStringDecoder.GetString(1884972144), ResourceStringDecoder.GetString(1884972144), 16, String.Empty))
                .Add(ResourceStringDecoder.GetString(1884979473) & CStr(17), AppUtilities.GetMessage(ResourceStringDecoder.GetString(1884972144), ResourceStringDecoder.GetString(1884972144), 17, String.Empty))
                .Add(ResourceStringDecoder.GetString(1884979473) & CStr(22), AppUtilities.GetMessage(ResourceStringDecoder.GetString(1884972144), ResourceStringDecoder.GetString(1884972144), 22, String.Empty))
                .Add(ResourceStringDecoder.GetString(1884979473) & CStr(45), AppUtilities.GetMessage(ResourceStringDecoder.GetString(1884972144), ResourceStringDecoder.GetString(1884972144), 45, String.Empty))
            End With

            ' The query puts _currentId and _cityFilter between fixed fragments. The same suffix
            ' fragment closes the grid query and the workflow-stage query.
            Using table As DataTable = AppUtilities.Connection.Consultar(ResourceStringDecoder.GetString(1884979481) & _currentId & ResourceStringDecoder.GetString(1884987045) & _cityFilter & ResourceStringDecoder.GetString(1884987008), True)
                Call CadenaBuscar(searchText, terms)
                Call BeginReload(True)
                For Each row As DataRow In table.Rows
                    Dim values(1) As String
                    ' Unlike LoadSelections, these values are used as stored, with no DecodeText.
                    ' The second value is the type column, so a search term can also match the
                    ' type number.
                    values(0) = CStr(row(ResourceStringDecoder.GetString(1884949251)))
                    values(1) = CStr(row(ResourceStringDecoder.GetString(1884948583)))
                    If ContainsAllTerms(values, terms) = 1 Then
                        If IsExcluded(CLng(row(ResourceStringDecoder.GetString(1884948574)))) = 1 Then
                            ' Rows of type 9 are split by the byte column. For example, type 9
                            ' with a flag of 1 gives 9 + 10001 = 10010, and any other flag gives 9
                            ' + 10002 = 10011. Both keys were added as groups above.
                            If CInt(row(ResourceStringDecoder.GetString(1884948583))) = 9 Then
                                If CByte(row(ResourceStringDecoder.GetString(1884957530))) = 1 Then
                                    Call AddRow(CLng(row(ResourceStringDecoder.GetString(1884948574))), values, ResourceStringDecoder.GetString(1884979473) & CStr(CInt(row(ResourceStringDecoder.GetString(1884948583))) + 10001), String.Empty)
                                Else
                                    Call AddRow(CLng(row(ResourceStringDecoder.GetString(1884948574))), values, ResourceStringDecoder.GetString(1884979473) & CStr(CInt(row(ResourceStringDecoder.GetString(1884948583))) + 10002), String.Empty)
                                End If
                            Else
                                ' Other types use their number directly as the key suffix. For
                                ' example, type 4 becomes the prefix plus "4", which matches the
                                ' group added with message index 4.
                                Call AddRow(CLng(row(ResourceStringDecoder.GetString(1884948574))), values, ResourceStringDecoder.GetString(1884979473) & CStr(row(ResourceStringDecoder.GetString(1884948583))), String.Empty)
                            End If
                        End If
                    End If
                Next
                Call EndReload()
            End Using
            Call RefreshListView(searchText, terms)
            ' The Return keeps mode 1 from also running the grid query below.
            Return
        End If

        ' Grid path: the query differs from the mode-1 query only in its leading fragment, and
        ' every returned row becomes one grid row.
        Using stages As DataTable = AppUtilities.Connection.Consultar(ResourceStringDecoder.GetString(1884987028) & _currentId & ResourceStringDecoder.GetString(1884987045) & _cityFilter & ResourceStringDecoder.GetString(1884987008), True)
            ' RowCount is set first so that Rows(index) already exists for each index. index moves
            ' forward in step with the DataTable rows, which keeps the grid order the same as the
            ' query order.
            GetResultsGrid().RowCount = stages.Rows.Count
            Dim index As Integer = 0
            For Each row As DataRow In stages.Rows
                Dim stageName As String = CStr(row(ResourceStringDecoder.GetString(1884949251)))
                GetResultsGrid().Rows(index).Cells(0).Value = stageName

                If CInt(row(ResourceStringDecoder.GetString(1884948583))) = 9 Then
                    ' The row's Tag stores a celValores with the id, the name and a third value.
                    ' Type 38 takes that third value from a different column. Type 9 and every
                    ' other type read the same column, so the first branch and the Else branch
                    ' store the same thing.
                    GetResultsGrid().Rows(index).Tag = New celValores(CLng(row(ResourceStringDecoder.GetString(1884948574))), CStr(row(ResourceStringDecoder.GetString(1884949251))), CStr(row(ResourceStringDecoder.GetString(1884957530))), String.Empty, String.Empty, String.Empty, String.Empty, String.Empty)
                ElseIf CInt(row(ResourceStringDecoder.GetString(1884948583))) = 38 Then
                    GetResultsGrid().Rows(index).Tag = New celValores(CLng(row(ResourceStringDecoder.GetString(1884948574))), CStr(row(ResourceStringDecoder.GetString(1884949251))), CStr(row(ResourceStringDecoder.GetString(1884967468))), String.Empty, String.Empty, String.Empty, String.Empty, String.Empty)
                Else
                    GetResultsGrid().Rows(index).Tag = New celValores(CLng(row(ResourceStringDecoder.GetString(1884948574))), CStr(row(ResourceStringDecoder.GetString(1884949251))), CStr(row(ResourceStringDecoder.GetString(1884957530))), String.Empty, String.Empty, String.Empty, String.Empty, String.Empty)
                End If
                index += 1
            Next
        End Using
        ' FillGrid is called with an empty string only after every row's Tag has been set.
        Call FillGrid(String.Empty)
    End Sub

    ''' <summary>
    ''' Loads records grouped by workflow stage. Each stage group header comes from
    ''' DataQueries.GetWorkflowStepStatus for _currentId, so one database call is made per group
    ''' before the main query runs.
    ''' </summary>
    Private Sub LoadWorkflowStages(ByVal searchText As String)
        '****************************************************
        'Aplica los filtros de acuerdo al tipo de selección
        '****************************************************
        Dim terms(-1) As String
        With GetListView().Groups
            .Add(ResourceStringDecoder.GetString(1884979463), AppUtilities.GetMessage(ResourceStringDecoder.GetString(1884970971), ResourceStringDecoder.GetString(1884964851), 36, String.Empty))
            .Add(ResourceStringDecoder.GetString(1884986917), AppUtilities.GetMessage(ResourceStringDecoder.GetString(1884970971), ResourceStringDecoder.GetString(1884964851), 40, String.Empty))

            ' Each key suffix is paired with one flFlujoTrabajo step. For example, suffix 2 goes
            ' with VentaGeneral1 and suffix 8 with VentaGeneral2. The loop's stage value must
            ' match one of these suffixes for the row to land in the named group.
            .Add(ResourceStringDecoder.GetString(1884979473) & CStr(2), DataQueries.GetWorkflowStepStatus(AppUtilities.Connection, _currentId, flFlujoTrabajo.VentaGeneral1))
            .Add(ResourceStringDecoder.GetString(1884979473) & CStr(8), DataQueries.GetWorkflowStepStatus(AppUtilities.Connection, _currentId, flFlujoTrabajo.VentaGeneral2))
            .Add(ResourceStringDecoder.GetString(1884979473) & CStr(3), DataQueries.GetWorkflowStepStatus(AppUtilities.Connection, _currentId, flFlujoTrabajo.Arrendamiento1))
            .Add(ResourceStringDecoder.GetString(1884979473) & CStr(4), DataQueries.GetWorkflowStepStatus(AppUtilities.Connection, _currentId, flFlujoTrabajo.Poliza1))
            .Add(ResourceStringDecoder.GetString(1884979473) & CStr(6), DataQueries.GetWorkflowStepStatus(AppUtilities.Connection, _currentId, flFlujoTrabajo.Eventual1))
            .Add(ResourceStringDecoder.GetString(1884979473) & CStr(5), DataQueries.GetWorkflowStepStatus(AppUtilities.Connection, _currentId, flFlujoTrabajo.Partes1))
            .Add(ResourceStringDecoder.GetString(1884979473) & CStr(10), DataQueries.GetWorkflowStepStatus(AppUtilities.Connection, _currentId, flFlujoTrabajo.VentaGeneral3))
            .Add(ResourceStringDecoder.GetString(1884979473) & CStr(11), DataQueries.GetWorkflowStepStatus(AppUtilities.Connection, _currentId, flFlujoTrabajo.VentaGeneral4))
            .Add(ResourceStringDecoder.GetString(1884979473) & CStr(12), DataQueries.GetWorkflowStepStatus(AppUtilities.Connection, _currentId, flFlujoTrabajo.Arrendamiento2))
            .Add(ResourceStringDecoder.GetString(1884979473) & CStr(13), DataQueries.GetWorkflowStepStatus(AppUtilities.Connection, _currentId, flFlujoTrabajo.Poliza2))
            .Add(ResourceStringDecoder.GetString(1884979473) & CStr(15), DataQueries.GetWorkflowStepStatus(AppUtilities.Connection, _currentId, flFlujoTrabajo.Eventual2))
            .Add(ResourceStringDecoder.GetString(1884979473) & CStr(14), DataQueries.GetWorkflowStepStatus(AppUtilities.Connection, _currentId, flFlujoTrabajo.Partes2))
        End With

        Using table As DataTable = AppUtilities.Connection.Consultar(ResourceStringDecoder.GetString(1884986927) & _currentId & ResourceStringDecoder.GetString(1884987045) & _cityFilter & ResourceStringDecoder.GetString(1884987008), True)
            Call CadenaBuscar(searchText, terms)
            Call BeginReload(True)
            For Each row As DataRow In table.Rows
                ' A stage of 0 is changed to -2 before it is used. This affects both the group key
                ' (the prefix plus "-2") and the second shown value, so a search for "-2" matches
                ' these rows but a search for "0" does not.
                Dim stage As Integer = CInt(row(ResourceStringDecoder.GetString(1884968834)))
                If stage = 0 Then stage = -2

                Dim values(1) As String
                values(0) = CStr(row(ResourceStringDecoder.GetString(1884949251)))
                values(1) = CStr(stage)
                If ContainsAllTerms(values, terms) = 1 Then
                    If IsExcluded(CLng(row(ResourceStringDecoder.GetString(1884948574)))) = 1 Then
                        ' The stage number is also the group suffix. For example, stage 8 gives
                        ' the prefix plus "8", which is the group whose header came from
                        ' VentaGeneral2.
                        Call AddRow(CLng(row(ResourceStringDecoder.GetString(1884948574))), values, ResourceStringDecoder.GetString(1884979473) & CStr(stage), String.Empty)
                    End If
                End If
            Next
            Call EndReload()
        End Using
        Call RefreshListView(searchText, terms)
    End Sub

    ''' <summary>
    ''' Loads proposals for _currentId with no city filter and no groups. AddRow receives an empty
    ''' group key, and its fourth argument is taken from a column of the row.
    ''' </summary>
    Private Sub LoadProposals(ByVal searchText As String)
        '****************************************************
        'Aplica los filtros de acuerdo al tipo de selección
        '****************************************************
        Dim terms(-1) As String
        ' Unlike the other list queries, this one combines only _currentId with two fixed
        ' fragments.
        Using table As DataTable = AppUtilities.Connection.Consultar(ResourceStringDecoder.GetString(1884987382) & _currentId & ResourceStringDecoder.GetString(1884947190), True)
            Call CadenaBuscar(searchText, terms)
            Call BeginReload(True)
            For Each row As DataRow In table.Rows
                Dim values(1) As String
                ' The first shown value joins the type column, a separator and the name, so one
                ' search term can match either part.
                values(0) = CStr(row(ResourceStringDecoder.GetString(1884948583))) & ResourceStringDecoder.GetString(1884953947) & CStr(row(ResourceStringDecoder.GetString(1884949251)))
                ' The amount is formatted as currency with _currencyDecimals before matching, so
                ' search terms are compared with the formatted text and not the raw number. A
                ' DBNull amount makes CDbl throw.
                values(1) = AppUtilities.FormatFieldValue(CDbl(row(ResourceStringDecoder.GetString(1884949261))), tvTipoCampo.Moneda, _currencyDecimals, True, False)
                If ContainsAllTerms(values, terms) = 1 Then
                    If IsExcluded(CLng(row(ResourceStringDecoder.GetString(1884948574)))) = 1 Then
                        Call AddRow(CLng(row(ResourceStringDecoder.GetString(1884948574))), values, String.Empty, CStr(row(ResourceStringDecoder.GetString(1884952096))))
                    End If
                End If
            Next
            Call EndReload()
        End Using
        Call RefreshListView(searchText, terms)
    End Sub

    ''' <summary>
    ''' Fills the separate contacts list directly instead of using BeginReload and AddRow. An empty
    ''' searchText loads every contact the query returns; otherwise the query is narrowed by a
    ''' pattern built from the search text.
    ''' </summary>
    Private Sub LoadContacts(ByVal searchText As String)
        Dim table As DataTable
        ' The comparison with String.Empty in Visual Basic is also true when searchText is
        ' Nothing, so both cases take the unfiltered query.
        If searchText = String.Empty Then
            table = AppUtilities.Connection.Consultar(ResourceStringDecoder.GetString(1884987271) & _cityFilter & ResourceStringDecoder.GetString(1884952397) & _currentId & ResourceStringDecoder.GetString(1884987146), True)
        Else
            ' FormatAddress turns the raw search text into the pattern that is concatenated into
            ' the query below.
            Dim pattern As String = AppUtilities.FormatAddress(searchText, True, False, False, ResourceStringDecoder.GetString(1884986574))

            ' If the pattern comes out empty, the method exits before touching the list. The
            ' previous items stay on screen and RefreshListView is not called.
            If pattern.Length = 0 Then Exit Sub

            ' The pattern is placed in the query text between two fixed fragments, after the same
            ' _cityFilter and _currentId prefix used by the unfiltered query.
            table = AppUtilities.Connection.Consultar(ResourceStringDecoder.GetString(1884987271) & _cityFilter & ResourceStringDecoder.GetString(1884952397) & _currentId & ResourceStringDecoder.GetString(1884986583) & pattern & ResourceStringDecoder.GetString(1884986532), True)
        End If

        '***********************************
        'Pasa los datos encontrados a la lista
        '***********************************
        GetContactsList().BeginUpdate()
        ' The list is cleared inside BeginUpdate so that the old and new items never show
        ' together. Sorted is turned off so the items keep the order returned by the query.
        GetContactsList().Items.Clear()
        GetContactsList().Sorted = False
        For Each row As DataRow In table.Rows
            ' Only the name is passed through DecodeText; the code column is stored as it was
            ' read.
            Dim code As String = CStr(row(ResourceStringDecoder.GetString(1884949261)))
            Dim contactName As String = SecurityProbe.DecodeText(CStr(row(ResourceStringDecoder.GetString(1884949251))))
            ' Each item is a celValores holding the id, code and name, so code that reads the
            ' selection gets all three from the item itself.
            GetContactsList().Items.Add(New celValores(CLng(row(ResourceStringDecoder.GetString(1884948574))), code, contactName, String.Empty, String.Empty, String.Empty, String.Empty, String.Empty))
        Next
        GetContactsList().EndUpdate()
        'Libera recursos
        table.Dispose()
        ' The table was created without Using, so it is disposed here by hand once the list is
        ' filled.
        table = Nothing

        'Finaliza el proceso
        Call RefreshListView(searchText, Nothing)
    End Sub
#End Region

End Class
