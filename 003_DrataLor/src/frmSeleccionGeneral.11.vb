Partial Public Class frmSeleccionGeneral

    ''' <summary>
    ''' The rows added by the caller before loading (extra choices such as "none"): the fixed list,
    ''' which every search shows after its results.
    ''' </summary>
    Friend ReadOnly Property dgwDatos As ListBox
        Get
            Return GetFixedList()
        End Get
    End Property

    Friend ReadOnly Property lstElementos As ListBox
        Get
            Return GetFixedList()
        End Get
    End Property

    ' The loaders of users, activity types and conclusions, currencies, suppliers and follow-up
    ' conclusions are not in the project, nor are their queries. For those types the list shows
    ' only the fixed rows. RunSearch calls the same loaders by their Buscar names.
    Private Sub LoadUsers(ByVal searchText As String, ByVal todos As Boolean)
        ShowFixedRowsOnly(searchText)
    End Sub
    Private Sub LoadConclusions(ByVal searchText As String, ByVal mode As Byte)
        ShowFixedRowsOnly(searchText)
    End Sub
    Private Sub LoadCurrencies(ByVal searchText As String)
        ShowFixedRowsOnly(searchText)
    End Sub
    Private Sub LoadSuppliers(ByVal searchText As String)
        ShowFixedRowsOnly(searchText)
    End Sub
    Private Sub LoadFollowUpConclusions(ByVal searchText As String)
        ShowFixedRowsOnly(searchText)
    End Sub
    Private Sub BuscarTicketUsuarios(ByVal searchText As String, ByVal todos As Boolean)
        LoadUsers(searchText, todos)
    End Sub
    Private Sub BuscarTipoActividad(ByVal searchText As String, ByVal mode As Byte)
        LoadConclusions(searchText, mode)
    End Sub
    Private Sub BuscarTipoMoneda(ByVal searchText As String)
        LoadCurrencies(searchText)
    End Sub
    Private Sub BuscarProveedores(ByVal searchText As String)
        LoadSuppliers(searchText)
    End Sub
    Private Sub BuscarConclusionSeguimiento(ByVal searchText As String)
        LoadFollowUpConclusions(searchText)
    End Sub

    Private Sub ShowFixedRowsOnly(ByVal searchText As String)
        Dim terms() As String = {}
        CadenaBuscar(searchText, terms)
        BeginReload(True)
        EndReload()
        RefreshListView(searchText, terms)
    End Sub
End Class
