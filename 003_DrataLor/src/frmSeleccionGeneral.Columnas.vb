' Sets up the toolbar and list view columns of a general selection form, and refills its list of
' available entries. ConfigureColumns chooses a column layout from _selectionType. It adds toolbar
' items only while the toolbar is still empty, and it ends by clearing the results grid. Reloading
' the available list follows a fixed order: BeginReload suspends updates and empties the list,
' AddRow adds one entry per call, and EndReload resumes updates. IsExcluded and ContainsAllTerms
' test entries against RemovedIds and against search terms, and both return a Byte of 1 or 0
' rather than a Boolean.
Imports DrataLor.Estructuras

Partial Public Class frmSeleccionGeneral
    Inherits Form

#Region "Procedimientos Generales"

    ''' <summary>
    ''' Builds the toolbar items and the list view columns for the current selection type. Every
    ''' column goes through the same three steps: fetch the list view with GetListView, pass it to
    ''' UiHelpers.AddListViewColumn, then store it back with SetListView before the next column, so
    ''' columns are added in call order. The fifth argument is either a fixed number or a value
    ''' computed from the form's Width at the moment this runs, so the layout depends on the form's
    ''' size at that point.
    ''' </summary>
    Private Sub ConfigureColumns()
        Dim ctlBarra As Control
        Dim lvColumnas As ListView
        ' The toolbar items are created only while the toolbar has no items, so calling this again
        ' does not add a second set of buttons; the column part that follows has no such check.
        If GetToolbar().Items.Count = 0 Then
            Dim barrHerramientas As ToolStrip = GetToolbar()
            ' The separator is added first and the toolbar is stored back with SetToolbar, so the
            ' button calls below fetch a toolbar that already holds it.
            AppUtilities.AddToolStripSeparator(barrHerramientas, ResourceStringDecoder.GetString(1884982619), String.Empty)
            SetToolbar(barrHerramientas)

            ' The two branches differ only in the fourth argument, 2 when CloseOnSelect is True
            ' and 3 otherwise; the text arguments and the OnToolStripItemClick handler are the
            ' same in both.
            If CloseOnSelect = True Then
                ctlBarra = GetToolbar()
                UiHelpers.AddToolStripItem(Me.Nombre, ctlBarra, ResourceStringDecoder.GetString(1884979435), 2, ResourceStringDecoder.GetString(1884980360), String.Empty, 0, AddressOf OnToolStripItemClick, Nothing, 1, Nothing)
            Else
                ctlBarra = GetToolbar()
                UiHelpers.AddToolStripItem(Me.Nombre, ctlBarra, ResourceStringDecoder.GetString(1884979435), 3, ResourceStringDecoder.GetString(1884980360), String.Empty, 0, AddressOf OnToolStripItemClick, Nothing, 1, Nothing)
            End If
            ' This item is added whatever CloseOnSelect is, and it passes the same decoded string
            ' for both of its text arguments.
            ctlBarra = GetToolbar()
            UiHelpers.AddToolStripItem(Me.Nombre, ctlBarra, ResourceStringDecoder.GetString(1884975441), 4, ResourceStringDecoder.GetString(1884975441), String.Empty, 0, AddressOf OnToolStripItemClick, Nothing, 1, Nothing)
        End If
        ' dgvLista is fetched once here and used only by the Monedas case; it is set to Nothing
        ' after the Select.
        Dim dgvLista As ListView = GetListView()
        ' Worked numbers for a form Width of 900: the Usuarios pair is 650 and 900 - 680 = 220, a
        ' total of 870 (Width - 30). The 160 / Width - 180 pairs give 160 + 720 = 880 (Width -
        ' 20), which is the same total as single-column layouts such as TipoActividad. A form
        ' narrower than 680 makes the Usuarios and Monedas second value negative.
        Select Case _selectionType
            ' A Case listing two or more enum members gives them one shared layout; here Usuarios
            ' and UsuariosTodo get identical columns.
            Case tsgTipoSeleccion.Usuarios, tsgTipoSeleccion.UsuariosTodo
                lvColumnas = GetListView()
                UiHelpers.AddListViewColumn(Me.Nombre, lvColumnas, String.Empty, 2, 650, HorizontalAlignment.Left, String.Empty)
                SetListView(lvColumnas)
                lvColumnas = GetListView()
                UiHelpers.AddListViewColumn(Me.Nombre, lvColumnas, String.Empty, 1, Me.Width - 680, HorizontalAlignment.Left, String.Empty)
                SetListView(lvColumnas)
            ' TipoActividad is the only case that passes _activityFilter as the last argument;
            ' every other column passes String.Empty there.
            Case tsgTipoSeleccion.TipoActividad
                lvColumnas = GetListView()
                UiHelpers.AddListViewColumn(Me.Nombre, lvColumnas, String.Empty, 3, Me.Width - 20, HorizontalAlignment.Left, Me._activityFilter)
                SetListView(lvColumnas)
            Case tsgTipoSeleccion.Monedas
                ' Monedas is one of two cases that change the list view beyond adding columns: it
                ' assigns AppUtilities.Icons.IconosBandera as the SmallImageList, through
                ' dgvLista, before its columns are added.
                dgvLista.SmallImageList = AppUtilities.Icons.IconosBandera
                lvColumnas = GetListView()
                UiHelpers.AddListViewColumn(Me.Nombre, lvColumnas, String.Empty, 9, 650, HorizontalAlignment.Left, String.Empty)
                SetListView(lvColumnas)
                lvColumnas = GetListView()
                UiHelpers.AddListViewColumn(Me.Nombre, lvColumnas, String.Empty, 15, Me.Width - 680, HorizontalAlignment.Right, String.Empty)
                SetListView(lvColumnas)
            ' Proveedores, Clientes, FactorUnidad, Productos, Almacenes, ConceptoDocumento, the
            ' three classification types and MetodoPago all use the 160 / Width - 180 pair. They
            ' differ only in the second column's index: 9, 10, 9, 11, 17, 18, 19 and 31
            ' respectively.
            Case tsgTipoSeleccion.Proveedores
                lvColumnas = GetListView()
                UiHelpers.AddListViewColumn(Me.Nombre, lvColumnas, String.Empty, 5, 160, HorizontalAlignment.Left, String.Empty)
                SetListView(lvColumnas)
                lvColumnas = GetListView()
                UiHelpers.AddListViewColumn(Me.Nombre, lvColumnas, String.Empty, 9, Me.Width - 180, HorizontalAlignment.Left, String.Empty)
                SetListView(lvColumnas)
            Case tsgTipoSeleccion.Clientes
                lvColumnas = GetListView()
                UiHelpers.AddListViewColumn(Me.Nombre, lvColumnas, String.Empty, 5, 160, HorizontalAlignment.Left, String.Empty)
                SetListView(lvColumnas)
                lvColumnas = GetListView()
                UiHelpers.AddListViewColumn(Me.Nombre, lvColumnas, String.Empty, 10, Me.Width - 180, HorizontalAlignment.Left, String.Empty)
                SetListView(lvColumnas)
            Case tsgTipoSeleccion.TipoUnidad
                lvColumnas = GetListView()
                UiHelpers.AddListViewColumn(Me.Nombre, lvColumnas, String.Empty, 8, Me.Width - 20, HorizontalAlignment.Left, String.Empty)
                SetListView(lvColumnas)
            Case tsgTipoSeleccion.FactorUnidad, tsgTipoSeleccion.Producto_FactorUnidad
                lvColumnas = GetListView()
                UiHelpers.AddListViewColumn(Me.Nombre, lvColumnas, String.Empty, 5, 160, HorizontalAlignment.Left, String.Empty)
                SetListView(lvColumnas)
                lvColumnas = GetListView()
                UiHelpers.AddListViewColumn(Me.Nombre, lvColumnas, String.Empty, 9, Me.Width - 180, HorizontalAlignment.Left, String.Empty)
                SetListView(lvColumnas)
            Case tsgTipoSeleccion.Productos, tsgTipoSeleccion.ProductoCompatible
                lvColumnas = GetListView()
                UiHelpers.AddListViewColumn(Me.Nombre, lvColumnas, String.Empty, 5, 160, HorizontalAlignment.Left, String.Empty)
                SetListView(lvColumnas)
                lvColumnas = GetListView()
                UiHelpers.AddListViewColumn(Me.Nombre, lvColumnas, String.Empty, 11, Me.Width - 180, HorizontalAlignment.Left, String.Empty)
                SetListView(lvColumnas)
            Case tsgTipoSeleccion.FormaPago
                lvColumnas = GetListView()
                UiHelpers.AddListViewColumn(Me.Nombre, lvColumnas, String.Empty, 16, 650, HorizontalAlignment.Left, String.Empty)
                SetListView(lvColumnas)
            Case tsgTipoSeleccion.Almacenes, tsgTipoSeleccion.Almacen_Producto
                lvColumnas = GetListView()
                UiHelpers.AddListViewColumn(Me.Nombre, lvColumnas, String.Empty, 5, 160, HorizontalAlignment.Left, String.Empty)
                SetListView(lvColumnas)
                lvColumnas = GetListView()
                UiHelpers.AddListViewColumn(Me.Nombre, lvColumnas, String.Empty, 17, Me.Width - 180, HorizontalAlignment.Left, String.Empty)
                SetListView(lvColumnas)
            Case tsgTipoSeleccion.ConceptoDocumento
                lvColumnas = GetListView()
                UiHelpers.AddListViewColumn(Me.Nombre, lvColumnas, String.Empty, 5, 160, HorizontalAlignment.Left, String.Empty)
                SetListView(lvColumnas)
                lvColumnas = GetListView()
                UiHelpers.AddListViewColumn(Me.Nombre, lvColumnas, String.Empty, 18, Me.Width - 180, HorizontalAlignment.Left, String.Empty)
                SetListView(lvColumnas)
            ' CatalogoFiscal chooses between two three-column layouts by comparing _catalog.Tabla
            ' with a decoded resource string using the string = operator. The matching layout uses
            ' fixed values of 150, 150 and 450, so its total does not depend on the form's Width.
            Case tsgTipoSeleccion.CatalogoFiscal
                If Me._catalog.Tabla = ResourceStringDecoder.GetString(1884979367) Then
                    lvColumnas = GetListView()
                    UiHelpers.AddListViewColumn(Me.Nombre, lvColumnas, String.Empty, 5, 150, HorizontalAlignment.Left, String.Empty)
                    SetListView(lvColumnas)
                    lvColumnas = GetListView()
                    UiHelpers.AddListViewColumn(Me.Nombre, lvColumnas, String.Empty, 9, 150, HorizontalAlignment.Left, String.Empty)
                    SetListView(lvColumnas)
                    lvColumnas = GetListView()
                    UiHelpers.AddListViewColumn(Me.Nombre, lvColumnas, String.Empty, 4, 450, HorizontalAlignment.Left, String.Empty)
                    SetListView(lvColumnas)
                Else
                    lvColumnas = GetListView()
                    UiHelpers.AddListViewColumn(Me.Nombre, lvColumnas, String.Empty, 5, 160, HorizontalAlignment.Left, String.Empty)
                    SetListView(lvColumnas)
                    lvColumnas = GetListView()
                    UiHelpers.AddListViewColumn(Me.Nombre, lvColumnas, String.Empty, 18, Me.Width - 180, HorizontalAlignment.Left, String.Empty)
                    SetListView(lvColumnas)
                    lvColumnas = GetListView()
                    ' In the non-matching layout the third column, index 4, is given 0, while the
                    ' second takes Width - 180, so the nonzero values add up to Width - 20, the
                    ' same total as the two-column pairs.
                    UiHelpers.AddListViewColumn(Me.Nombre, lvColumnas, String.Empty, 4, 0, HorizontalAlignment.Left, String.Empty)
                    SetListView(lvColumnas)
                End If
            Case tsgTipoSeleccion.ClasificacionClientes, tsgTipoSeleccion.ClasificacionProveedores, tsgTipoSeleccion.ClasificacionProducto
                lvColumnas = GetListView()
                UiHelpers.AddListViewColumn(Me.Nombre, lvColumnas, String.Empty, 5, 160, HorizontalAlignment.Left, String.Empty)
                SetListView(lvColumnas)
                lvColumnas = GetListView()
                UiHelpers.AddListViewColumn(Me.Nombre, lvColumnas, String.Empty, 19, Me.Width - 180, HorizontalAlignment.Left, String.Empty)
                SetListView(lvColumnas)
            ' The first column here is right-aligned; alignment is chosen per call and not per
            ' index.
            Case tsgTipoSeleccion.DocumentosPendientes_Cliente
                lvColumnas = GetListView()
                UiHelpers.AddListViewColumn(Me.Nombre, lvColumnas, String.Empty, 20, 120, HorizontalAlignment.Right, String.Empty)
                SetListView(lvColumnas)
                lvColumnas = GetListView()
                UiHelpers.AddListViewColumn(Me.Nombre, lvColumnas, String.Empty, 21, 160, HorizontalAlignment.Left, String.Empty)
                SetListView(lvColumnas)
                lvColumnas = GetListView()
                UiHelpers.AddListViewColumn(Me.Nombre, lvColumnas, String.Empty, 23, 160, HorizontalAlignment.Left, String.Empty)
                SetListView(lvColumnas)
            Case tsgTipoSeleccion.DocumentosPendientes
                lvColumnas = GetListView()
                UiHelpers.AddListViewColumn(Me.Nombre, lvColumnas, String.Empty, 5, 150, HorizontalAlignment.Left, String.Empty)
                SetListView(lvColumnas)
                lvColumnas = GetListView()
                ' Index 9 is right-aligned here, but the Proveedores and Personal layouts add
                ' index 9 left-aligned.
                UiHelpers.AddListViewColumn(Me.Nombre, lvColumnas, String.Empty, 9, 350, HorizontalAlignment.Right, String.Empty)
                SetListView(lvColumnas)
                lvColumnas = GetListView()
                UiHelpers.AddListViewColumn(Me.Nombre, lvColumnas, String.Empty, 22, 150, HorizontalAlignment.Left, String.Empty)
                SetListView(lvColumnas)
            Case tsgTipoSeleccion.FlujosTrabajo
                lvColumnas = GetListView()
                UiHelpers.AddListViewColumn(Me.Nombre, lvColumnas, String.Empty, 24, 350, HorizontalAlignment.Left, String.Empty)
                SetListView(lvColumnas)
            Case tsgTipoSeleccion.CuentaCorreo
                lvColumnas = GetListView()
                UiHelpers.AddListViewColumn(Me.Nombre, lvColumnas, String.Empty, 26, 350, HorizontalAlignment.Left, String.Empty)
                SetListView(lvColumnas)
            ' The widest layout: five columns with fixed values totalling 150 + 250 + 150 + 150 +
            ' 250 = 950, whatever the form's Width.
            Case tsgTipoSeleccion.ServicioNumeroSerie, tsgTipoSeleccion.ServicioNumeroSerie_Adicionales
                lvColumnas = GetListView()
                UiHelpers.AddListViewColumn(Me.Nombre, lvColumnas, String.Empty, 28, 150, HorizontalAlignment.Left, String.Empty)
                SetListView(lvColumnas)
                lvColumnas = GetListView()
                UiHelpers.AddListViewColumn(Me.Nombre, lvColumnas, String.Empty, 29, 250, HorizontalAlignment.Left, String.Empty)
                SetListView(lvColumnas)
                lvColumnas = GetListView()
                UiHelpers.AddListViewColumn(Me.Nombre, lvColumnas, String.Empty, 53, 150, HorizontalAlignment.Left, String.Empty)
                SetListView(lvColumnas)
                lvColumnas = GetListView()
                UiHelpers.AddListViewColumn(Me.Nombre, lvColumnas, String.Empty, 54, 150, HorizontalAlignment.Left, String.Empty)
                SetListView(lvColumnas)
                lvColumnas = GetListView()
                UiHelpers.AddListViewColumn(Me.Nombre, lvColumnas, String.Empty, 30, 250, HorizontalAlignment.Left, String.Empty)
                SetListView(lvColumnas)
            Case tsgTipoSeleccion.Personal
                lvColumnas = GetListView()
                UiHelpers.AddListViewColumn(Me.Nombre, lvColumnas, String.Empty, 5, 80, HorizontalAlignment.Left, String.Empty)
                SetListView(lvColumnas)
                lvColumnas = GetListView()
                UiHelpers.AddListViewColumn(Me.Nombre, lvColumnas, String.Empty, 9, 350, HorizontalAlignment.Left, String.Empty)
                SetListView(lvColumnas)
            Case tsgTipoSeleccion.GruposTrabajo, tsgTipoSeleccion.FormatoImpresion
                lvColumnas = GetListView()
                UiHelpers.AddListViewColumn(Me.Nombre, lvColumnas, String.Empty, 9, 350, HorizontalAlignment.Left, String.Empty)
                SetListView(lvColumnas)
                lvColumnas = GetListView()
                UiHelpers.AddListViewColumn(Me.Nombre, lvColumnas, String.Empty, 9, 350, HorizontalAlignment.Left, String.Empty)
                SetListView(lvColumnas)
            Case tsgTipoSeleccion.MetodoPago
                lvColumnas = GetListView()
                UiHelpers.AddListViewColumn(Me.Nombre, lvColumnas, String.Empty, 5, 160, HorizontalAlignment.Left, String.Empty)
                SetListView(lvColumnas)
                lvColumnas = GetListView()
                UiHelpers.AddListViewColumn(Me.Nombre, lvColumnas, String.Empty, 31, Me.Width - 180, HorizontalAlignment.Left, String.Empty)
                SetListView(lvColumnas)
            Case tsgTipoSeleccion.ProductoCompetencia
                lvColumnas = GetListView()
                UiHelpers.AddListViewColumn(Me.Nombre, lvColumnas, String.Empty, 32, 200, HorizontalAlignment.Left, String.Empty)
                SetListView(lvColumnas)
            Case tsgTipoSeleccion.TipoContacto
                lvColumnas = GetListView()
                UiHelpers.AddListViewColumn(Me.Nombre, lvColumnas, String.Empty, 33, 350, HorizontalAlignment.Left, String.Empty)
                SetListView(lvColumnas)
            Case tsgTipoSeleccion.ZonaEstado
                lvColumnas = GetListView()
                UiHelpers.AddListViewColumn(Me.Nombre, lvColumnas, String.Empty, 34, 350, HorizontalAlignment.Left, String.Empty)
                SetListView(lvColumnas)
            Case tsgTipoSeleccion.ZonaCiudad
                lvColumnas = GetListView()
                UiHelpers.AddListViewColumn(Me.Nombre, lvColumnas, String.Empty, 35, 350, HorizontalAlignment.Left, String.Empty)
                SetListView(lvColumnas)
            Case tsgTipoSeleccion.ZonaColonia
                lvColumnas = GetListView()
                UiHelpers.AddListViewColumn(Me.Nombre, lvColumnas, String.Empty, 36, 250, HorizontalAlignment.Left, String.Empty)
                SetListView(lvColumnas)
                lvColumnas = GetListView()
                UiHelpers.AddListViewColumn(Me.Nombre, lvColumnas, String.Empty, 37, 100, HorizontalAlignment.Left, String.Empty)
                SetListView(lvColumnas)
            Case tsgTipoSeleccion.TipoContadorNumeroSerie_Adicionales
                lvColumnas = GetListView()
                UiHelpers.AddListViewColumn(Me.Nombre, lvColumnas, String.Empty, 39, 350, HorizontalAlignment.Left, String.Empty)
                SetListView(lvColumnas)
            Case tsgTipoSeleccion.TipoCobertura
                lvColumnas = GetListView()
                UiHelpers.AddListViewColumn(Me.Nombre, lvColumnas, String.Empty, 40, 350, HorizontalAlignment.Left, String.Empty)
                SetListView(lvColumnas)
            Case tsgTipoSeleccion.EstadoTicket, tsgTipoSeleccion.EstadoOrden
                lvColumnas = GetListView()
                UiHelpers.AddListViewColumn(Me.Nombre, lvColumnas, String.Empty, 41, 350, HorizontalAlignment.Left, String.Empty)
                SetListView(lvColumnas)
            Case tsgTipoSeleccion.TipoTicketAtencion
                lvColumnas = GetListView()
                UiHelpers.AddListViewColumn(Me.Nombre, lvColumnas, String.Empty, 42, 350, HorizontalAlignment.Left, String.Empty)
                SetListView(lvColumnas)
            Case tsgTipoSeleccion.TipoOrdenTrabajo
                lvColumnas = GetListView()
                UiHelpers.AddListViewColumn(Me.Nombre, lvColumnas, String.Empty, 43, 350, HorizontalAlignment.Left, String.Empty)
                SetListView(lvColumnas)
            Case tsgTipoSeleccion.ConclusionOrdenTrabajo
                lvColumnas = GetListView()
                UiHelpers.AddListViewColumn(Me.Nombre, lvColumnas, String.Empty, 44, 350, HorizontalAlignment.Left, String.Empty)
                SetListView(lvColumnas)
            Case tsgTipoSeleccion.ConclusionTicketAtencion
                lvColumnas = GetListView()
                UiHelpers.AddListViewColumn(Me.Nombre, lvColumnas, String.Empty, 45, 350, HorizontalAlignment.Left, String.Empty)
                SetListView(lvColumnas)
            Case tsgTipoSeleccion.TipoPago
                lvColumnas = GetListView()
                UiHelpers.AddListViewColumn(Me.Nombre, lvColumnas, String.Empty, 46, 350, HorizontalAlignment.Left, String.Empty)
                SetListView(lvColumnas)
            Case tsgTipoSeleccion.ActividadesDocumento
                lvColumnas = GetListView()
                UiHelpers.AddListViewColumn(Me.Nombre, lvColumnas, String.Empty, 47, 350, HorizontalAlignment.Left, String.Empty)
                SetListView(lvColumnas)
            Case tsgTipoSeleccion.ConclusionSeguimiento
                lvColumnas = GetListView()
                UiHelpers.AddListViewColumn(Me.Nombre, lvColumnas, String.Empty, 48, 350, HorizontalAlignment.Left, String.Empty)
                SetListView(lvColumnas)
            Case tsgTipoSeleccion.Ubicacion
                lvColumnas = GetListView()
                UiHelpers.AddListViewColumn(Me.Nombre, lvColumnas, String.Empty, 49, 350, HorizontalAlignment.Left, String.Empty)
                SetListView(lvColumnas)
            Case tsgTipoSeleccion.ImpresoraUsuario
                lvColumnas = GetListView()
                UiHelpers.AddListViewColumn(Me.Nombre, lvColumnas, String.Empty, 50, 350, HorizontalAlignment.Left, String.Empty)
                SetListView(lvColumnas)
            Case tsgTipoSeleccion.Direcciones
                lvColumnas = GetListView()
                UiHelpers.AddListViewColumn(Me.Nombre, lvColumnas, String.Empty, 51, 350, HorizontalAlignment.Left, String.Empty)
                SetListView(lvColumnas)
            ' RFCBancos reverses the usual order, putting the Width - 180 column first and the 160
            ' column second.
            Case tsgTipoSeleccion.RFCBancos
                lvColumnas = GetListView()
                UiHelpers.AddListViewColumn(Me.Nombre, lvColumnas, String.Empty, 55, Me.Width - 180, HorizontalAlignment.Left, String.Empty)
                SetListView(lvColumnas)
                lvColumnas = GetListView()
                UiHelpers.AddListViewColumn(Me.Nombre, lvColumnas, String.Empty, 56, 160, HorizontalAlignment.Left, String.Empty)
                SetListView(lvColumnas)
            ' Any type not listed falls back to one column with index 2 and a fixed 400. Its
            ' header is then hidden on a freshly fetched list view, after SetListView has stored
            ' the column.
            Case Else
                lvColumnas = GetListView()
                UiHelpers.AddListViewColumn(Me.Nombre, lvColumnas, String.Empty, 2, 400, HorizontalAlignment.Left, String.Empty)
                SetListView(lvColumnas)
                GetListView().HeaderStyle = ColumnHeaderStyle.None
        End Select
        dgvLista = Nothing

        ' RowTemplate shapes only rows created after it is set, so the selection colour is applied
        ' before the grid receives any rows; setting RowCount to 0 then leaves the grid empty.
        GetResultsGrid().RowTemplate.DefaultCellStyle.SelectionBackColor = AppUtilities.Colors.FondoMarco
        GetResultsGrid().RowCount = 0
    End Sub
    ''' <summary>
    ''' Starts a reload. BeginUpdate suspends repainting until EndReload calls EndUpdate, so each
    ''' call must be paired with EndReload even when no rows are added. Items are cleared before
    ''' Sorted is set, so the Mostrar setting takes effect on an empty list and governs the rows
    ''' AddRow adds afterwards: True keeps them sorted, False keeps them in the order they are
    ''' added.
    ''' </summary>
    Private Sub BeginReload(ByVal Mostrar As Boolean)
        GetAvailableList().BeginUpdate()
        GetAvailableList().Items.Clear()
        GetAvailableList().Sorted = Mostrar
    End Sub
    ''' <summary>
    ''' Closes the update begun by BeginReload; until it runs, the available list stays frozen.
    ''' </summary>
    Private Sub EndReload()
        GetAvailableList().EndUpdate()
    End Sub
    ''' <summary>
    ''' Returns 0 when idAgregar appears in RemovedIds and 1 otherwise. For example, with RemovedIds
    ''' {5, 9}, id 9 gives 0 and id 7 gives 1. A duplicate in RemovedIds changes nothing, because
    ''' the first match returns at once.
    ''' </summary>
    Private Function IsExcluded(ByVal idAgregar As Int64) As Byte
        ' A RemovedIds of Nothing is treated as empty, so every id gives 1.
        If Me.RemovedIds IsNot Nothing Then
            For Each id As Int64 In Me.RemovedIds
                If id = idAgregar Then
                    Return 0
                End If
            Next
        End If
        Return 1
    End Function
    ''' <summary>
    ''' Returns 1 when at least one string in Cadena contains every term in SubCadena, and 0
    ''' otherwise. All terms must be found in the same string: with Cadena {"ab cd", "xy"}, the
    ''' terms {"AB", "cd"} give 1 from the first string, but {"ab", "xy"} give 0 because no single
    ''' string holds both.
    ''' </summary>
    Private Function ContainsAllTerms(ByVal Cadena As String(), ByVal SubCadena As String()) As Byte
        ' No terms means no filtering, so the result is 1 even when Cadena is empty.
        If SubCadena Is Nothing OrElse SubCadena.Length = 0 Then
            Return 1
        End If
        Dim Valor As Byte
        ' Valor is reset to 1 for each string; the inner loop keeps going after a miss and only
        ' records whether any term failed.
        For Each Cad As String In Cadena
            Valor = 1
            For j As Integer = 0 To SubCadena.Length - 1
                ' Both sides pass through AppUtilities.RemoveAccents, and CompareMethod.Text makes
                ' InStr ignore case; InStr returns 0 when the term is absent, which marks the
                ' current string as failing.
                If InStr(AppUtilities.RemoveAccents(Cad), AppUtilities.RemoveAccents(SubCadena(j)), CompareMethod.Text) = 0 Then
                    Valor = 0
                End If
            Next
            ' The first string that holds every term ends the search, so later strings are not
            ' examined.
            If Valor = 1 Then
                Return 1
            End If
        Next
        ' Reached when Cadena is empty or when no single string contained all the terms.
        Return 0
    End Function
    ''' <summary>
    ''' Appends one entry to the available list, so it belongs between BeginReload and EndReload.
    ''' Cadena must have at least one element, because Cadena(0) is read unconditionally.
    ''' </summary>
    Private Sub AddRow(ByVal IDLista As Int64, ByVal Cadena As String(), ByVal Descripcion As String, ByVal Tipo As String)
        ' The constructor receives IDLista, Cadena(0), four empty strings, Descripcion and Tipo;
        ' the loop below then writes every element of Cadena again through the indexer.
        Dim Subitems As Estructuras.celValores = New Estructuras.celValores(IDLista, Cadena(0), String.Empty, String.Empty, String.Empty, String.Empty, Descripcion, Tipo)

        ' The indexer positions start at 1 while Cadena starts at 0. With Cadena {"A01",
        ' "Screws"}, Subitems(1) = "A01" and Subitems(2) = "Screws", so the first element reaches
        ' the object both through the constructor and at position 1.
        For x As Integer = 1 To Cadena.Length
            Subitems(x) = Cadena(x - 1)
        Next
        GetAvailableList().Items.Add(Subitems)
    End Sub
#End Region

End Class
