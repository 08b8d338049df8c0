' Fills the selection form's grid and list view from database queries and from the in-memory
' _catalog, narrowing rows by search text. Each list-view loader runs the same sequence: get the
' rows, call BeginReload, add matching rows through AddRow, call EndReload, then call
' RefreshListView with the search text. Search text is split into terms by CadenaBuscar, and a row
' is kept only when ContainsAllTerms accepts its shown fields and, for database rows, IsExcluded
' returns True for the row id. Zone queries are built from escaped search text and, for city and
' colonia levels, the escaped _cityFilter field shared with the rest of the class.
Option Explicit On
Imports System
Imports System.Math
Imports System.Windows.Forms.VisualStyles
Imports DrataLor.Estructuras
Imports MySql.Data.MySqlClient

Partial Public Class frmSeleccionGeneral
    Inherits Form

#Region "Variables"

    'Filtro de localidad

    'Catalogo de elementos
#End Region

#Region "Llenar listado de selecciones"
    ''' <summary>
    ''' Sets the grid's RowCount to the query's row count first, then fills each row by index with
    ''' the decoded key and keeps a celValores in the row's Tag holding the id, the key and six
    ''' empty strings, before FillGrid formats the rows.
    ''' </summary>
    Private Sub LoadGridRows2()

        ' Row index kept in step with the DataRow loop; because RowCount equals Rows.Count, each
        ' index stays within the grid.
        Dim laContador As Integer

        'Obtener valores desde consulta Sql
        Using dtValores As DataTable = AppUtilities.Connection.Consultar(ResourceStringDecoder.GetString(1884989346), True)

            'Asignar numero de renglones
            GetResultsGrid().RowCount = dtValores.Rows.Count

            'Inicializar
            laContador = 0

            'Asignar valores 
            For Each hoja As DataRow In dtValores.Rows

                'Desglosar
                Dim vClave As String = SecurityProbe.DecodeText(CStr(hoja(ResourceStringDecoder.GetString(1884949251))))

                '1ra. columna
                GetResultsGrid().Rows(laContador).Cells(0).Value = vClave

                'Valores del renglon
                GetResultsGrid().Rows(laContador).Tag = New DrataLor.Estructuras.celValores(
                    CLng(hoja(ResourceStringDecoder.GetString(1884948574))), vClave, String.Empty, String.Empty, String.Empty, String.Empty, String.Empty, String.Empty)

                'Siguiente elemento
                laContador += 1
            Next
        End Using

        'Dar formato a las filas
        FillGrid(String.Empty)
    End Sub
#End Region

#Region "Buscar"

    ''' <summary>
    ''' Shows only the first column of each queried row, so search terms are matched against that
    ''' single value.
    ''' </summary>
    Private Sub FilterRowsById(ByVal Cadena As String)

        'Definir variables para manejo de datos de fuente Sql
        Dim dtSql As DataTable
        ' Starts as an empty array rather than Nothing, so the later calls receive an array even
        ' when no terms are found.
        Dim lvwColumnas() As String = New String(-1) {}

        'Obtener cadena de consulta
        dtSql = AppUtilities.Connection.Consultar(ResourceStringDecoder.GetString(1884989300) & CStr(_currentId) & ResourceStringDecoder.GetString(1884947190), True)

        ' The table is fetched before the Try, so a failing query leaves nothing to dispose; the
        ' Finally disposes it even if adding rows fails, and RefreshListView runs only after a
        ' successful fill.
        Try
            CadenaBuscar(Cadena, lvwColumnas)

            'Poblar Listview
            BeginReload(True)

            'Recorrer lista de valores para llenar workspace
            For Each rowFila As DataRow In dtSql.Rows

                Dim lvwMuestra(0) As String
                'Agregar valores
                lvwMuestra(0) = CStr(rowFila(ResourceStringDecoder.GetString(1884949251)))

                ' A row is added only when both checks return True: the terms match its shown
                ' values and IsExcluded accepts its id.
                If (ContainsAllTerms(lvwMuestra, lvwColumnas) = True) Then
                    If IsExcluded(CLng(rowFila(ResourceStringDecoder.GetString(1884948574)))) = True Then
                        'Agregar elemento
                        AddRow(CLng(rowFila(ResourceStringDecoder.GetString(1884948574))), lvwMuestra, String.Empty, String.Empty)
                    End If
                End If
            Next

            'Finalizar llenado
            EndReload()

        Finally
            'Liberar
            If dtSql IsNot Nothing Then
                dtSql.Dispose()
            End If
        End Try

        'Finalizar llenado de workspace
        RefreshListView(Cadena, lvwColumnas)
    End Sub

    ''' <summary>
    ''' Same flow as FilterRowsById, but two columns are shown and searched, so a term may match
    ''' either the first or the second value.
    ''' </summary>
    Private Sub FilterRowsByName(ByVal Cadena As String)

        'Definir variables para manejo de datos de fuente Sql
        Dim dtSql As DataTable
        Dim lvwColumnas() As String = New String(-1) {}

        'Obtener cadena de consulta
        dtSql = AppUtilities.Connection.Consultar(ResourceStringDecoder.GetString(1884989238) & CStr(_currentId) & ResourceStringDecoder.GetString(1884988669), True)

        Try
            CadenaBuscar(Cadena, lvwColumnas)

            'Poblar Listview
            BeginReload(True)

            'Recorrer lista de valores para llenar workspace
            For Each rowFila As DataRow In dtSql.Rows

                Dim vClave() As String = New String(1) {}
                'Agregar valores
                vClave(0) = CStr(rowFila(ResourceStringDecoder.GetString(1884949251)))
                vClave(1) = CStr(rowFila(ResourceStringDecoder.GetString(1884948583)))

                If (ContainsAllTerms(vClave, lvwColumnas) = True) Then
                    If IsExcluded(CLng(rowFila(ResourceStringDecoder.GetString(1884948574)))) = True Then
                        'Agregar elemento
                        AddRow(CLng(rowFila(ResourceStringDecoder.GetString(1884948574))), vClave, String.Empty, String.Empty)
                    End If
                End If
            Next
            'Finalizar llenado
            EndReload()
        Finally
            'Liberar
            If dtSql IsNot Nothing Then
                dtSql.Dispose()
            End If
        End Try

        'Finalizar llenado de workspace
        RefreshListView(Cadena, lvwColumnas)
    End Sub

    Private Sub LoadZoneItems(ByVal Cadena As String, ByVal Indice As dcTipoObjeto)

        'Definir variables para manejo de datos de fuente Sql
        Dim dtSql As DataTable
        Dim strConsultaSQL As String = String.Empty
        ' If(x, String.Empty) turns Nothing into an empty string before escaping, because both
        ' values are concatenated directly into the query text.
        Dim strTexto As String = MySqlHelper.EscapeString(If(Cadena, String.Empty))
        Dim strFiltro As String = MySqlHelper.EscapeString(If(_cityFilter, String.Empty))

        'Revisar indice de localidad
        Select Case Indice
            ' The state level uses only the search text; the city and colonia levels also insert
            ' the city filter, and colonia starts from a different leading string. For any other
            ' Indice the query text stays empty.
            Case dcTipoObjeto.ZonaEstado
                strConsultaSQL = ResourceStringDecoder.GetString(1884988625) & CStr(69) & ResourceStringDecoder.GetString(1884988605) & strTexto & ResourceStringDecoder.GetString(1884988515)
            Case dcTipoObjeto.ZonaCiudad
                strConsultaSQL = ResourceStringDecoder.GetString(1884988625) & CStr(70) & ResourceStringDecoder.GetString(1884948380) & strFiltro & ResourceStringDecoder.GetString(1884988605) & strTexto & ResourceStringDecoder.GetString(1884988515)
            Case dcTipoObjeto.ZonaColonia
                strConsultaSQL = ResourceStringDecoder.GetString(1884988482) & CStr(71) & ResourceStringDecoder.GetString(1884948380) & strFiltro & ResourceStringDecoder.GetString(1884988605) & strTexto & ResourceStringDecoder.GetString(1884988515)
        End Select

        'Obtener cadena de consulta
        dtSql = AppUtilities.Connection.Consultar(strConsultaSQL, True)

        Try
            'Poblar Listview
            BeginReload(True)

            'Recorrer lista de valores para llenar workspace
            For Each rowFila As DataRow In dtSql.Rows

                Dim vClave() As String = New String(0) {}
                'Agregar valores
                vClave(0) = CStr(rowFila(ResourceStringDecoder.GetString(1884964624)))

                ' No term matching is done here, since the search text is already part of the
                ' query; only the id check decides which rows are added.
                If IsExcluded(CLng(rowFila(ResourceStringDecoder.GetString(1884948574)))) = True Then
                    'Agregar elemento
                    AddRow(CLng(rowFila(ResourceStringDecoder.GetString(1884948574))), vClave, String.Empty, String.Empty)
                End If
            Next
            'Finalizar llenado de areas
            EndReload()
        Finally
            'Liberar
            If dtSql IsNot Nothing Then
                dtSql.Dispose()
            End If
        End Try

        'Finalizar llenado de workspace
        RefreshListView(Cadena, Nothing)
    End Sub

    ''' <summary>
    ''' Works on _catalog instead of the database, showing fields 1 to 3 of each celValores in three
    ''' columns.
    ''' </summary>
    Private Sub SearchCatalog(ByVal Cadena As String)

        BeginReload(True)

        Dim vCampos() As String
        Dim laContador As Integer
        Dim vDetalle() As String
        Dim lvwColumnas() As String = New String(-1) {}

        ' With empty text, entries are listed only when the catalog holds fewer than 50; with 50
        ' or more entries and empty text, the list is left empty after the reload.
        If Cadena.Length = 0 And _catalog.Coleccion.Count < 50 Then
            'Mostrar todos los elementos del catalogo
            laContador = 0
            For Each elemento As celValores In _catalog.Coleccion.Values
                vCampos = New String(2) {}
                vCampos(0) = elemento(1)
                vCampos(1) = elemento(2)
                vCampos(2) = elemento(3)
                Dim vRenglon() As String = vCampos
                AddRow(0L, vRenglon, String.Empty, String.Empty)
                laContador += 1
                If laContador > 50 Then
                    Exit For
                End If
            Next
        ElseIf Cadena.Length > 0 Then
            'Buscar coincidencias en el catalogo
            CadenaBuscar(Cadena, lvwColumnas)
            ' Only fields 1 and 2 are matched against the terms; for an entry whose field 3
            ' contains the only match, nothing is added.
            For Each elemento As celValores In _catalog.Coleccion.Values
                vCampos = New String(1) {}
                vCampos(0) = elemento(1)
                vCampos(1) = elemento(2)
                vDetalle = vCampos
                If ContainsAllTerms(vDetalle, lvwColumnas) = True Then
                    ' Grows the matched two-element array to three so field 3 is shown without
                    ' having been searched.
                    Array.Resize(vDetalle, 3)
                    vDetalle(2) = elemento(3)
                    AddRow(0L, vDetalle, String.Empty, String.Empty)
                End If
            Next
        End If

        EndReload()
        RefreshListView(Cadena, lvwColumnas)
        ' Resizes the third column to its content after refresh, so the list view must have at
        ' least three columns.
        GetListView().Columns(2).AutoResize(ColumnHeaderAutoResizeStyle.ColumnContent)
    End Sub

#End Region

#Region "Agregar/Editar/Cancelar/Borrar"
    ''' <summary>
    ''' Sets the close flag once on the first timer tick; later ticks leave it True.
    ''' </summary>
    Private Sub MarkCloseRequested(ByVal sender As Object, ByVal e As EventArgs) Handles _filterTimer.Tick
        If _closeRequested = False Then
            _closeRequested = True
        End If
    End Sub
#End Region

#Region "Delegados"
    Public Delegate Sub CancelarEventHandler()
    Public Delegate Sub NuevoEventHandler(ByVal Index As Integer)
    ''' <summary>
    ''' mCancelar is ByRef so a handler can set it and the code raising the event sees the new
    ''' value.
    ''' </summary>
    Public Delegate Sub SeleccionadosEventHandler(ByVal IndiceOrigen As Long, ByVal Index As Integer, ByVal Seleccion As Collection, ByRef mCancelar As Boolean)
#End Region

End Class
