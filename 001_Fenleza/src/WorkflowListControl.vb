Imports DrataLor

''' <summary>
''' User control listing products with price, discount, tax and stock per warehouse, with search,
''' refresh, copy and report options.
''' </summary>
Public NotInheritable Class WorkflowListControl

    Private _loaded As Boolean = False
    Private _userId As Long
    Private _company As Estructuras.celEmpresa
    '---lista donde guardar el tipo de listado más reciente que see está visualizando
    Private _filterType As Estructuras.grTipoFiltro
    '---objeto de tipo de flujo de trabajo
    Public _workflowLine As clsLineaFlujoTrabajo
    Private _objectType As Estructuras.dcTipoObjeto

    ''' <summary>
    ''' Double buffering is set before the designer builds the controls, to reduce flicker when the
    ''' grid repaints.
    ''' </summary>
    Public Sub New()
        '---indicar al control que controle el dibujar el formulario
        SetStyle(ControlStyles.DoubleBuffer Or ControlStyles.UserPaint Or ControlStyles.AllPaintingInWmPaint, True)

        '---indicar que estilos se usaran en este control
        UpdateStyles()

        '---Llamada necesaria para el diseñador.
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' Stores the user and object type, then loads the listing. Building the screen happens only on
    ''' the first call after creation or ResetLoaded.
    ''' </summary>
    Public Sub LoadWorkflow(ByVal voIDUsuario As Long, ByVal tvTipoObjeto As Estructuras.dcTipoObjeto)
        _objectType = tvTipoObjeto

        _userId = voIDUsuario

        ' The first call builds the menu and columns and shows the empty Nueva listing. Later
        ' calls rerun the stored filter.
        If _loaded = False Then
            '---cargar las opciones de menu disponibles para el usuario en la ventana
            AppGlobals.Languages.CargarOpcionesVentana(Me, 2, Nombre, False, True, Nothing, True, Nothing)

            '---cargar configuracion de la herramienta
            AppGlobals.Variables.MostrarDatosEmpresa(AppGlobals.Connection, _company, _userId, False)

            '---cargar las opciones del menu
            CargarBotonesMenu()

            '---indicar que las acciones del formulario se han cargado
            _loaded = True

            '---cargar uincamente los ultimos renglones candelados en el listado
            CargarContenido(Estructuras.grTipoFiltro.Nueva)
        Else
            '---recuperar informacion de la forma si ya se habia consultado antes
            CargarContenido(0)
        End If

    End Sub

    Private Sub CargarBotonesMenu()
        ' The toolbar is built only once, so calls after ResetLoaded do not add the buttons again.
        If Toolbar.Items.Count = 0 Then
            Call AppGlobals.AddToolStripSeparator(Toolbar, "bActualizar", String.Empty)

            If LicenseManager.HasPermission("4.2.1.1", _userId) = True Then
                '---botones de cambios
                Call AppGlobals.AddToolStripButton(Me.Nombre, Toolbar, "cNueva", 1, "cNueva", String.Empty, 0, AddressOf OpcionMenu_Click, String.Empty, 1)

                Call AppGlobals.AddReportMenuItems(Toolbar, AddressOf OpcionMenu_Click, String.Empty)
            End If

            Call AppGlobals.AddToolStripSeparator(Toolbar, "bPreferencias", String.Empty)

            Call AppGlobals.AddToolStripButton(String.Empty, Toolbar, "cRefrescar", 13, "cRefrescar", String.Empty, 0, AddressOf OpcionMenu_Click, String.Empty, 1)
            Call AppGlobals.AddToolStripButton(String.Empty, Toolbar, "bSelecciona", 15, "bSelecciona", String.Empty, 0, AddressOf OpcionMenu_Click, String.Empty, 1)
        End If

        '---cargar las columnas del listado
        If DataGrid.ColumnCount = 1 Then
            ' A single column means only the designer placeholder is present. It is replaced by
            ' the real columns, once.
            DataGrid.Columns.Clear()
            DataGrid.SuspendLayout()

            Call AppGlobals.AddGridColumn(Me.Nombre, DataGrid, "cClave", 1, 100, DataGridViewContentAlignment.BottomLeft, Estructuras.tvTipoCampo.Numerico, 0, String.Empty)
            Call AppGlobals.AddGridColumn(Me.Nombre, DataGrid, "cDescripcion", 2, 300, DataGridViewContentAlignment.BottomLeft, Estructuras.tvTipoCampo.Numerico, 0, String.Empty)
            Call AppGlobals.AddGridColumn(Me.Nombre, DataGrid, "cUnidadMedida", 3, 80, DataGridViewContentAlignment.BottomCenter, Estructuras.tvTipoCampo.Numerico, 0, String.Empty)
            ' Price decimals come from the company settings, while the discount always shows 6
            ' decimals.
            Call AppGlobals.AddGridColumn(Me.Nombre, DataGrid, "cPrecio", 4, 100, DataGridViewContentAlignment.BottomRight, Estructuras.tvTipoCampo.[Decimal], _company.DecimalPreciosVenta, String.Empty)
            Call AppGlobals.AddGridColumn(Me.Nombre, DataGrid, "cDescuento", 5, 80, DataGridViewContentAlignment.BottomRight, Estructuras.tvTipoCampo.[Decimal], 6, String.Empty)


            '---campos de almacen
            Dim lvCamposAlmacen As String = "'cExistenciaAnterior'"
            Dim llIndice As Long
            ' Warehouse names from every work-group index of the user are joined into one comma
            ' list, starting with "cExistenciaAnterior". The list ends with "Saldo" below.
            For Each llIndice In LicenseManager.CurrentUser.IndicesGrupoTrabajo
                Using ldtsAlmacen As DataTable = AppGlobals.Connection.Consultar("SELECT ubi_numero, ubi_nombre FROM tubicaci WHERE ubi_bodtip = " & CStr(llIndice) & " AND ubi_grupo = " & CStr(4) & " AND ubi_orden = " & CStr(13) & " AND sec_numero = " & CStr(49) & " ORDER BY ubi_grupo, ubi_orden;", True)
                    Dim ldrAlmacen As DataRow
                    For Each ldrAlmacen In ldtsAlmacen.Rows
                        lvCamposAlmacen = lvCamposAlmacen & ", '" & CStr(ldrAlmacen("ubi_nombre")).Replace("'", "''") & "'"
                    Next
                End Using
            Next
            lvCamposAlmacen = lvCamposAlmacen & ", 'Saldo'"

            '---consultar los almacenes a los que el usuario tiene permisos de acceso
            Dim lvCondicionAlmacenesUsuario As String = String.Empty
            ' Only when the company's TecnicoAlmacen is 0 is the per-user warehouse condition
            ' appended.
            If _company.TecnicoAlmacen = 0 Then
                lvCondicionAlmacenesUsuario = " AND usa_numero = " & CStr(_userId)
            End If
            Using ldtsInventario As DataTable = AppGlobals.Connection.Consultar("SELECT DISTINCT ubi_numero, ubi_nombre AS pro_numero FROM tubicaci WHERE ubi_nombre IN (" & lvCamposAlmacen & ")" & lvCondicionAlmacenesUsuario & " ORDER BY ubi_numero;", True)
                Dim ldrInventario As DataRow
                For Each ldrInventario In ldtsInventario.Rows
                    Call AppGlobals.AddGridColumn(Me.Nombre, DataGrid, "cInventarioAntes. " & CStr(ldrInventario("ubi_numero")), 0, 80, DataGridViewContentAlignment.BottomRight, Estructuras.tvTipoCampo.[Decimal], _company.DecimalCantidades, AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, "dgProductosFicha", 6, String.Empty) & ":" & CStr(ldrInventario("pro_numero")))
                    ' The warehouse number stored in Tag is what CargarContenido uses to detect
                    ' warehouse columns and name their SUM fields.
                    DataGrid.Columns(DataGrid.ColumnCount - 1).Tag = CLng(ldrInventario("ubi_numero"))
                Next
            End Using

            DataGrid.ResumeLayout()
            DataGrid.Refresh()
        End If

        '---buscar productos en el listado
        SearchBox.Cargar(False)
    End Sub

    'Afectar opciones de menu
    Private Sub OpcionMenu_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Items are matched by their Name, so these cases must match the names given when the
        ' toolbar was built.
        Select Case CType(sender, ToolStripItem).Name
            Case "cNueva"
                '---llamar al formulario de captura
                If AppGlobals.ShowExistingForm(0, "objCaptura.ffProductos", _userId, 0) Is Nothing Then
                    ' A new capture form is opened only when ShowExistingForm returns Nothing.
                    Call AppGlobals.OpenFormInstance(0, "objCaptura.ffProductos", _userId, 0, 65, 0, 0, 0, 0, Nothing, Nothing, Nothing, Nothing, False, 0, 0, 0)
                End If

            Case "bBuscar"
                '---buscar productos
                FocusSearch()

            Case "cRefrescar"
                '---buscar productos
                CargarContenido(Estructuras.grTipoFiltro.Existente)

            Case "bSelecciona"
                CargarContenido(0)

            Case "cCopiar"
                AppGlobals.Functions.CopiarListado(DataGrid, False, False)
            ' The flags passed to CopiarListado select the copy variant for each menu item.
            Case "| Copiar |"
                AppGlobals.Functions.CopiarListado(DataGrid, False, True)
            Case "cQuitarEncabezados"
                AppGlobals.Functions.CopiarListado(DataGrid, True, True)
        End Select
    End Sub


    '---descargar los formularios de captura
    Public Sub ResetLoaded()
        '---indicar que se va a cargar por primera vez
        If _loaded = False Then Exit Sub

        ' Clearing the flag makes the next LoadWorkflow rebuild the menu and columns. Their own
        ' guards prevent duplicates.
        _loaded = False

        '---limpiar listado
        DataGrid.Rows.Clear()
    End Sub

    '---elemento seleccionado en el listado
    Public ReadOnly Property ElementoSeleccionado() As Long
        Get
            Return 0
        End Get
    End Property
    Public ReadOnly Property Nombre() As String
        Get
            ' This name is the key passed to the language, menu and column helpers.
            Return "ltIndicesPrecios"
        End Get
    End Property

    ' ''---Consulta la captura 
    Private Sub CargarContenido(ByVal leTipoFiltro As Estructuras.grTipoFiltro)
        '---pasar a la variable el tipo de filtro
        If leTipoFiltro > 0 Then
            ' A filter of 0 keeps the previous filter, which is how a reload or "bSelecciona"
            ' repeats the last listing.
            _filterType = leTipoFiltro
        End If
        ' DataGrid.Tag remembers the last filter that was not a search, so clearing the search box
        ' can restore it.
        If _filterType <> Estructuras.grTipoFiltro.PorClaveDeBusqueda Then
            '---indicar que el tipo de filtro para buscar elementos en este listado es uno no debrinido por el usuario (primer carga, actualizar, etc...)
            DataGrid.Tag = _filterType
        End If

        Dim lcCadena As String = String.Empty

        '---indicar que se sustituiran los datos del grid por los encontrados en la consulta
        DataGrid.Rows.Clear()
        DataGrid.SuspendLayout()

' Target of the GoTo below. The declarations after it reset the field list and both arrays, so
' jumping back rebuilds them from scratch instead of appending a second time.
inicio:
        Dim lvCadenaCampos As String = String.Empty
        ' These start empty and grow by one per warehouse column. Index n of each array belongs
        ' to the same warehouse.
        Dim larCamposAlmacen(-1) As String
        Dim larValoresAlmacen(-1) As String
        Dim larColumnasAlmacen(-1) As Integer

        '---recorrer los campos a incluir en la consulta
        Dim lclCampo As DataGridViewColumn
        ' Only warehouse columns carry a positive Tag. Columns with no Tag give CLng(Nothing) = 0
        ' and are skipped.
        For Each lclCampo In DataGrid.Columns
            '---buscar los campos de almacen contenidos en el listado
            If CLng(lclCampo.Tag) > 0 Then
                '---agregar las columnas de almacen requeridas
                Dim llAlmacen As Long = CLng(lclCampo.Tag)
                Dim lcCampoEntradaAlmacen As String = "dep_entrada" & CStr(llAlmacen)
                Dim lcCampoSalidaAlmacen As String = "dep_salida" & CStr(llAlmacen)
                Dim lcAliasCampoEntradaAlmacen As String = "entrada" & CStr(llAlmacen)
                Dim lcAliasCampoSalidaAlmacen As String = "salida_" & CStr(llAlmacen)

                ' For warehouse 3 this appends ", SUM(dep_entrada3) AS entrada3, SUM(dep_salida3)
                ' AS salida_3".
                lvCadenaCampos = lvCadenaCampos & ", SUM(" & lcCampoEntradaAlmacen & ") AS " & lcAliasCampoEntradaAlmacen & ", SUM(" & lcCampoSalidaAlmacen & ") AS " & lcAliasCampoSalidaAlmacen
                ReDim Preserve larCamposAlmacen(larCamposAlmacen.Length)
                larCamposAlmacen(larCamposAlmacen.Length - 1) = lcAliasCampoEntradaAlmacen
                ReDim Preserve larValoresAlmacen(larValoresAlmacen.Length)
                larValoresAlmacen(larValoresAlmacen.Length - 1) = lcAliasCampoSalidaAlmacen
                ReDim Preserve larColumnasAlmacen(larColumnasAlmacen.Length)
                larColumnasAlmacen(larColumnasAlmacen.Length - 1) = lclCampo.Index
            End If
        Next
        Select Case _filterType
            Case Estructuras.grTipoFiltro.Existente
                '---buscar todos los elementos
                lcCadena = "SELECT p.sec_numero, p.pro_numero, pr.part_campo3, p.part_campo1, prd.part_campo1, pr.part_numero, " &
                           "dsi.uni_numero, un.uni_descripcion, dsi.dep_precio AS prescio, dsi.dep_descuento1 AS descuento, dsi.dep_impuesto1 AS impuesto " & lvCadenaCampos &
                           "WHERE p.sec_numero = " & CStr(_userId) & " AND p.pro_numero = pr.part_numero AND prd.pro_numero = " & CStr(_userId)
            ' The Nueva filter clears the grid and returns without querying. The first load stays
            ' empty until a refresh or a search.
            Case Estructuras.grTipoFiltro.Nueva
                '---indicar que se termino la carga
                DataGrid.ResumeLayout()

                Return
            Case Estructuras.grTipoFiltro.PorClaveDeBusqueda
                If SearchBox.CadenaOriginal.Length = 0 Then

                    ' An empty search falls back to the last filter that was not a search, kept in
                    ' DataGrid.Tag. The inequality check stops the GoTo from looping on the search
                    ' filter.
                    If DataGrid.Tag Is Nothing = False AndAlso CByte(DataGrid.Tag) <> Estructuras.grTipoFiltro.PorClaveDeBusqueda Then
                        _filterType = CByte(DataGrid.Tag)
                        GoTo inicio
                    End If

                    '---indicar que se termino la carga
                    DataGrid.ResumeLayout()

                    Return
                Else
                    '---buscar el elemento especificado en el filtro de busqueda
                    Dim lcAliasTituloProducto As String = AppGlobals.Functions.CadenaBuscarProducto(SearchBox.CadenaOriginal)

                    '---buscar los productos que contentan el valor indicado en este filtro
                    Dim lcWhereBuscar As String = SearchBox.CadenaOriginal
                    ' Single quotes in the search text are doubled for the SQL literal, and the
                    ' text is uppercased, trimmed and wrapped in % for a substring match. For
                    ' example, "o'neil " becomes '%O''NEIL%'.
                    lcCadena = "SELECT p.sec_numero, p.pro_numero, pr.part_campo3, p.part_campo1, prd.part_campo1, pr.part_numero, " &
                               "dsi.uni_numero, un.uni_descripcion, dsi.dep_precio AS prescio, dsi.dep_descuento1 AS descuento, dsi.dep_impuesto1 AS impuesto " & lvCadenaCampos &
                               "WHERE p.sec_numero = " & CStr(_userId) & " AND p.pro_numero = pr.part_numero AND prd.pro_numero = " & CStr(_userId) & lcAliasTituloProducto & " LIKE '%" & lcWhereBuscar.ToUpper.Trim.Replace("'", "''") & "%' "
                End If
            Case Else
                Exit Select
        End Select

        '---realizar consulta
        AppGlobals.SetFormCursor(Me.FindForm, True)
        Using ldtsDatos As DataTable = AppGlobals.Connection.Consultar(lcCadena, True)
            '---asignar la cantidad de renglones a mostrar en el listado
            DataGrid.RowCount = ldtsDatos.Rows.Count

            '---recorrer cada renglon de la consulta
            Dim llRenglon As Integer = 0

            Dim ldrDatos As DataRow
            For Each ldrDatos In ldtsDatos.Rows
                Dim dgRenglon As DataGridViewCellCollection = DataGrid.Rows(llRenglon).Cells
                dgRenglon("clnClave").Value = ldrDatos("pro_numero")
                dgRenglon("clnDescripcion").Value = ldrDatos("part_campo1")
                dgRenglon("prescio").Value = ldrDatos("prescio")
                dgRenglon("clnDescuento").Value = ldrDatos("descuento")

                If ldrDatos.IsNull("impuesto") = False Then
                    dgRenglon("clnImpuesto").Value = ldrDatos("impuesto")
                Else
                    dgRenglon("clnImpuesto").Value = CDec(0)
                End If
                ' Stock cells are filled only for rows whose sec_numero is 5. Other rows leave the
                ' warehouse cells empty.
                If CInt(ldrDatos("sec_numero")) = 5 Then
                    '---calcular los campos del inventario
                    Dim lnIndice As Integer = 0
                    Dim lcTituloCampoEntrada As String
                    Dim lcTituloCampoSalida As String
                    Dim lcValor As String
                    Dim ldEntrada As Decimal
                    Dim ldSalida As Decimal

                    ' The balance per warehouse is entries minus exits, with nulls taken as 0. For
                    ' example, 10 in and 3.5 out shows 6.5, formatted with the company's
                    ' DecimalCantidades decimals.
                    For lnIndice = 0 To larCamposAlmacen.Length - 1
                        '---preparar las columnas a sumar
                        lcTituloCampoEntrada = larCamposAlmacen(lnIndice)
                        lcTituloCampoSalida = larValoresAlmacen(lnIndice)

                        ' Reset on each pass so a null in one warehouse does not reuse the
                        ' previous warehouse's amount.
                        ldEntrada = 0
                        ldSalida = 0

                        '---buscar si los valores son correctos
                        If ldrDatos.IsNull(lcTituloCampoEntrada) = False Then
                            ldEntrada = CDec(ldrDatos(lcTituloCampoEntrada))
                        End If
                        If ldrDatos.IsNull(lcTituloCampoSalida) = False Then
                            ldSalida = CDec(ldrDatos(lcTituloCampoSalida))
                        End If

                        '---sumar las columnas
                        lcValor = AppGlobals.Functions.Formato(CDec(ldEntrada - ldSalida), Estructuras.tvTipoCampo.[Decimal], _company.DecimalCantidades, True, False)

                        ' The balance goes into the cell of that warehouse's column.
                        dgRenglon(larColumnasAlmacen(lnIndice)).Value = lcValor
                    Next
                End If
                dgRenglon = Nothing

                ' Each row's Tag holds the query's ubi_numero.
                Me.DataGrid.Rows(llRenglon).Tag = CLng(ldrDatos("ubi_numero"))

                '---mover el apuntador del datagrid a la siguiente fila
                llRenglon = llRenglon + 1
            Next
        End Using

        '---indicar que la carga de información ha terminado
        AppGlobals.SetFormCursor(Me.FindForm(), False)

        '---permitir dibujar el listado de empresas
        DataGrid.ResumeLayout()
    End Sub

    ' ''---Muestra el resultado de la captura de la búsqueda
    Private Sub ResultadoBuscadorProductos(ByRef gridCatalogoProductos As System.Windows.Forms.DataGridView, ByRef stMenuProductos As System.Windows.Forms.ToolStrip) Handles SearchBox.Buscar
        '---llamar a la función que muestra una busqueda por un criterio dado
        CargarContenido(Estructuras.grTipoFiltro.PorClaveDeBusqueda)
    End Sub


    Public Sub FocusSearch()
        SearchBox.DarFoco(String.Empty, False)
    End Sub
    Private Sub BuscadorQuitarFoco(ByVal leSiguiente As Boolean) Handles SearchBox.QuitarFoco
        DataGrid.Select()
    End Sub
    Public Sub FocusGridView()
        AppGlobals.Functions.DarFoco(DataGrid, False)
    End Sub
End Class
