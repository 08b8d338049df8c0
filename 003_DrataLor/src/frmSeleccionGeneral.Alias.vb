Partial Public Class frmSeleccionGeneral

    ''' <summary>
    ''' The rows the caller adds before loading: the search list, which FillGrid adds after the
    ''' grid's loaded rows and a list shows after each search's results.
    ''' </summary>
    Friend ReadOnly Property dgwDatos As ListBox
        Get
            Return GetSearchList()
        End Get
    End Property

    ''' <summary>
    ''' The extra choices the caller adds before loading (such as "none"): the fixed list, which
    ''' every search shows after its results.
    ''' </summary>
    Friend ReadOnly Property lstElementos As ListBox
        Get
            Return GetFixedList()
        End Get
    End Property

    ' Cargar and RunSearch name the loaders of users, activity types and conclusions, currencies,
    ' suppliers and follow-up conclusions by these names; each is the form's loader of that list.
    Private Sub LoadUsers(ByVal searchText As String, ByVal todos As Boolean)
        LoadSelections(searchText, todos)
    End Sub
    Private Sub LoadConclusions(ByVal searchText As String, ByVal mode As Byte)
        LoadFields(searchText, mode)
    End Sub
    Private Sub LoadCurrencies(ByVal searchText As String)
        LoadProposals(searchText)
    End Sub
    Private Sub LoadSuppliers(ByVal searchText As String)
        LoadContacts(searchText)
    End Sub
    Private Sub LoadFollowUpConclusions(ByVal searchText As String)
        LoadWorkflowStages(searchText)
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
End Class
