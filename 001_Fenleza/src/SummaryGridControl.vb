' Shows the document lines that match a plaza ID and a document ID in a grid, merging lines into
' one row per client and product key and adding up their units by source document type. LoadData
' stores the IDs and the type. On its first call it runs a one-time setup: languages, company data
' and the column layout. Every call then refills the grid through fRellenarDatos. The column
' layout and the hidden controls follow the document type of that first call, while the query
' filter follows the type of each call. Letter and digit keys typed in the grid are passed to
' SearchBox, which receives the grid and toolbar through its Buscar event.
Imports DrataLor.Estructuras
Imports objContenidos
Imports System.ComponentModel


Public NotInheritable Class SummaryGridControl

#Region "Inicializar"


    ''' <summary>
    ''' Guards the one-time setup in LoadData, so columns are added only once however often LoadData
    ''' runs.
    ''' </summary>
    Private m_VentanaCargada As Boolean = False
    ''' <summary>
    ''' Plaza ID, passed to MostrarDatosEmpresa and matched against dd.ltID_00 in the query.
    ''' </summary>
    Private m_ID_00 As System.Int64
    ''' <summary>
    ''' Document ID, matched against l.lzID_01 in the query.
    ''' </summary>
    Private m_ID_01 As System.Int64
    Private m_Empresa As celEmpresa
    ' registr la cantidad de filas para agruparse las piezas
    Private m_ProductoFila As Collection
    ''' <summary>
    ''' Set on every LoadData call, but the column layout and hidden controls read it only during
    ''' the first call, while the query filter reads the current value.
    ''' </summary>
    Private m_TipoDoc As dcTipoObjeto

    Public Sub New()
        ' These styles double-buffer all painting to cut flicker while the grid refills;
        ' UpdateStyles applies them before InitializeComponent builds the child controls.
        Me.SetStyle(ControlStyles.AllPaintingInWmPaint Or _
                    ControlStyles.DoubleBuffer Or _
                    ControlStyles.UserPaint, True)
        UpdateStyles()
        InitializeComponent()
    End Sub

#End Region
    Public Sub LoadData(ByVal lngIDPlaza As Long, _
                        ByVal lngIDDocumento As Long, _
                        ByVal enumTipoObjeto As dcTipoObjeto)
        ' The IDs and type are stored before the setup block because fConfigurarDataGrids reads
        ' m_TipoDoc and MostrarDatosEmpresa receives m_ID_00.
        m_ID_00 = lngIDPlaza
        m_ID_01 = lngIDDocumento
        m_TipoDoc = enumTipoObjeto

        If Not m_VentanaCargada Then
            m_VentanaCargada = True

            ' Vuelvo a cargar todos los IDiomas por si fuera cambiado
            AppGlobals.Languages.CargarOpcionesVentana(Me, 2, Nombre, False, True, Nothing, True, Nothing)

            AppGlobals.Variables.MostrarDatosEmpresa(AppGlobals.Connection, m_Empresa, m_ID_00, False)

            Call fConfigurarDataGrids()

            m_ProductoFila = New Collection
        End If

        ' Llamo a la función de rellenar los datos
        Call fRellenarDatos()
    End Sub

    ''' <summary>
    ''' Fixed key passed to the language loader and to every AddGridColumn call.
    ''' </summary>
    Public ReadOnly Property Nombre() As String
        Get
            Return "cn"
        End Get
    End Property

    ''' <summary>
    ''' Requires an earlier LoadData, which creates m_ProductoFila; only the key-to-row mapping is
    ''' emptied, and the grid rows stay.
    ''' </summary>
    Public Sub ClearRows()
        m_ProductoFila.Clear()
    End Sub

#Region "Configuración columnas Data Grids"

    ''' <summary>
    ''' Adds the columns in a fixed order. The numeric argument after the header differs for Tipo
    ''' and Baldosas between doOrdenTrabajo (11, 10) and other types (7, 5). The quantity columns
    ''' take their decimals from m_Empresa, which must already be loaded.
    ''' </summary>
    Private Sub fConfigurarDataGrids()
        AppGlobals.AddGridColumn(Nombre, Me.DataGrid, csCN, 0, 0, DataGridViewContentAlignment.MiddleCenter, _
                                 tvTipoCampo.tvtEliminar, 0, String.Empty)
        AppGlobals.AddGridColumn(Nombre, Me.DataGrid, "Código cliente", 9, 150, _
                                 DataGridViewContentAlignment.NotSet, _
                                             tvTipoCampo.tvtTexto, 0, String.Empty)
        AppGlobals.AddGridColumn(Nombre, Me.DataGrid, "Nombre cliente", 1, 150, _
                                 DataGridViewContentAlignment.NotSet, _
                                             tvTipoCampo.tvtTexto, 0, String.Empty)
        AppGlobals.AddGridColumn(Nombre, Me.DataGrid, "Dirección cliente", 2, 200, _
                                 DataGridViewContentAlignment.NotSet, _
                                             tvTipoCampo.tvtTexto, 0, String.Empty)

        AppGlobals.AddGridColumn(Nombre, DataGrid, "Sus piezas", 3, 80, _
                                 DataGridViewContentAlignment.BottomRight, _
                                             tvTipoCampo.tvtNumericoEntero, m_Empresa.DecimalCantidades, String.Empty)

        AppGlobals.AddGridColumn(Nombre, DataGrid, "Stock pzs.", 8, 80, _
                                 DataGridViewContentAlignment.BottomRight, _
                                             tvTipoCampo.tvtNumericoEntero, m_Empresa.DecimalCantidades, String.Empty)
        AppGlobals.AddGridColumn(Nombre, DataGrid, "Entrega pzs.", 4, 80, _
                                 DataGridViewContentAlignment.BottomRight, _
                                             tvTipoCampo.tvtNumericoEntero, m_Empresa.DecimalCantidades, String.Empty)

        If m_TipoDoc = dcTipoObjeto.doOrdenTrabajo Then
            AppGlobals.AddGridColumn(Nombre, DataGrid, "Tipo", 11, 80, _
                                     DataGridViewContentAlignment.MiddleCenter, _
                                                 tvTipoCampo.tvtTipos, 0, String.Empty)

            AppGlobals.AddGridColumn(Nombre, DataGrid, "Baldosas", 10, 90, _
                                     DataGridViewContentAlignment.BottomRight, _
                                                 tvTipoCampo.tvtNumericoEntero, m_Empresa.DecimalImportesVenta, String.Empty)
        Else
            AppGlobals.AddGridColumn(Nombre, DataGrid, "Tipo", 7, 80, _
                                     DataGridViewContentAlignment.MiddleCenter, _
                                                 tvTipoCampo.tvtTipos, 0, String.Empty)

            AppGlobals.AddGridColumn(Nombre, DataGrid, "Baldosas", 5, 90, _
                                     DataGridViewContentAlignment.BottomRight, _
                                                 tvTipoCampo.tvtNumericoEntero, m_Empresa.DecimalImportesVenta, String.Empty)
        End If

        AppGlobals.AddGridColumn(Nombre, DataGrid, "Cliente", 6, 90, _
                                 DataGridViewContentAlignment.BottomRight, _
                                             tvTipoCampo.tvtTexto, 0, String.Empty)

        ' dependiendo del tipo de doc no presentaremos ciertos campos
        Select Case m_TipoDoc
            ' doAlbaran and doOrdenTrabajo hide the csCN column and the toolbar and clear the
            ' search box; any other type keeps them.
            Case dcTipoObjeto.doAlbaran
                DataGrid.Columns(csCN).Visible = False
                ToolBar.Hide()
                ' Borramos los datos del control
                SearchBox.Borrar(String.Empty)

            Case dcTipoObjeto.doOrdenTrabajo
                DataGrid.Columns(csCN).Visible = False
                ' Only doOrdenTrabajo also hides the Ubicacion column.
                DataGrid.Columns("Ubicacion").Visible = False

                ToolBar.Hide()
                SearchBox.Borrar(String.Empty)

        End Select

        ' Cargamos la configuración de la rejilla
        SearchBox.Cargar(False)
    End Sub
#End Region

#Region "Funciones relacionadas con Fichero"

    ''' <summary>
    ''' Rebuilds the grid from scratch: it clears the rows and the key map, queries lines for the
    ''' current IDs and type, merges them by client and product key, and sorts by dofUnidades
    ''' descending.
    ''' </summary>
    Private Sub fRellenarDatos()

        Call AppGlobals.SetFormCursor(Me.FindForm(), True)

        DataGrid.SuspendLayout()
        DataGrid.RowCount = 0
        m_ProductoFila.Clear()
        Dim strFiltroContrato As String = String.Empty
        ' The filter is appended right after dd.ltTipoDocumento, so it starts with a space.
        ' doOrdenTrabajo reads doFacturaVenta and doDemanda lines; every other type reads doAbono,
        ' doPedidoVenta and doNotaEntrega lines.
        Select Case m_TipoDoc
            Case dcTipoObjeto.doOrdenTrabajo
                strFiltroContrato = String.Concat(" IN (", _
                                                  CStr(dcTipoObjeto.doFacturaVenta), _
                                                  CarComa, _
                                                  CStr(dcTipoObjeto.doDemanda), _
                                                  ")")

            Case Else
                strFiltroContrato = String.Concat(" IN (", _
                                                  CStr(dcTipoObjeto.doAbono), _
                                                  CarComa, _
                                                  CStr(dcTipoObjeto.doPedidoVenta), _
                                                  CarComa, _
                                                  CStr(dcTipoObjeto.doNotaEntrega), _
                                                  ")")

        End Select
        Dim dtRegistros As DataTable
        With AppGlobals.Connection
            ' Besides the type filter, rows must match the plaza and document IDs, have
            ' ltDocumento equal to 3 and a line Estado of 0 or 11, with the numbers written
            ' directly into the SQL text.
            dtRegistros = .Consultar(CarSelect & "l." & lzIDProductoFabricacion _
                    & CarComa & "dd." & ltCliente _
                    & CarComa & "dd." & ltRefCliente _
                    & CarComa & "c." & raCodigoAlfabetico _
                    & CarComa & "c." & raNombre _
                    & CarComa & "l." & lzCantidad _
                    & CarComa & "dd." & ltFechaEntrega _
                    & CarComa & "dFabri." & scID_Ubicacion _
                    & vbCrLf & _
                                       "FROM " & lzDocumentoLinea & " l" & CarEnlace & doDocumentoDetalleEnc & " dd" & _
                                                vbCrLf & _
                                                "WHERE dd." & ltID_00 & CarIgual & CStr(m_ID_00) & _
                                                vbCrLf & _
                                                CarAnd & "dd." & ltTipoDocumento & strFiltroContrato & _
                                                vbCrLf & _
                                                CarAnd & "dd." & ltDocumento & CarIgual & CStr(CByte(3)) & _
                                                vbCrLf & _
                                                CarAnd & "l.Estado IN (" & CStr(0L) & CarComa & CStr(11L) & ")" & _
                                                vbCrLf & _
                                                CarAnd & "l." & lzID_01 & CarIgual & CStr(m_ID_01) & _
                                                vbCrLf, True)
        End With

        Using dtRegistros
            For Each dr As System.Data.DataRow In dtRegistros.Rows
                ' Builds the grouping key: client 42 with product 7 gives "CLI42-7". When
                ' ltRefCliente is null the product is left out, giving "CLI42- ", so all such
                ' lines of one client share a row.
                Dim strSearch As String = "CLI" & CStr(CLng(dr(ltCliente))) & "-"
                If Not dr.IsNull(ltRefCliente) Then
                    strSearch &= CStr(CLng(dr(lzIDProductoFabricacion)))
                Else
                    strSearch &= " "
                End If

                Dim Fila As Integer
                ' A new key appends a row and records its index; a repeated key reuses the
                ' recorded row, so the quantities add up there.
                If Me.m_ProductoFila.Contains(strSearch) = False Then
                    DataGrid.RowCount += 1
                    Fila = DataGrid.RowCount - 1
                    Me.m_ProductoFila.Add(Fila, strSearch)
                Else
                    Fila = m_ProductoFila.Item(strSearch)
                End If
                Dim fecha As Date = CDate(dr.Item(ltFechaEntrega)).Date
                With DataGrid.Rows(Fila).Cells
                    ' The descriptive cells are overwritten on each merged line, so the last line
                    ' read for a key decides them.
                    If Not dr.IsNull(ltRefCliente) Then
                        .Item(ltRefCliente).Value = LicenseManager.DecodeCipherText(CStr(dr.Item(ltRefCliente)))
                    Else
                        .Item(ltRefCliente).Value = AppGlobals.Variables.MostrarSistema("586", 28)
                    End If

                    .Item(raNombre).Value = CStr(dr.Item(raNombre))

                    .Item(raCodigoAlfabetico).Value = CStr(dr.Item(raCodigoAlfabetico))
                    .Item(csCN).Value = False


                    ' Units go to one of three columns by source type: doAbono and doFacturaVenta
                    ' to Sus piezas, doPedidoVenta and doDemanda to dofUnidades, and doNotaEntrega
                    ' to Stock pzs. An empty cell converts to 0, so lines of 5 and 3 units on one
                    ' key show 8.
                    Select Case CType(dr.Item(ltTipoDocumento), dcTipoObjeto)
                        Case dcTipoObjeto.doAbono, dcTipoObjeto.doFacturaVenta
                            .Item("Sus piezas").Value = CDec(.Item("Sus piezas").Value) _
                                                    + CDec(dr.Item(scUnidades))
                        Case dcTipoObjeto.doPedidoVenta, dcTipoObjeto.doDemanda
                            .Item(dofUnidades).Value = CDec(.Item(dofUnidades).Value) _
                                                        + CDec(dr.Item(scUnidades))
                        Case dcTipoObjeto.doNotaEntrega
                            .Item("Stock pzs.").Value = CDec(.Item("Stock pzs.").Value) _
                                                        + CDec(dr.Item(scUnidades))

                    End Select

                    .Item(doOTEntrega).Value = fecha
                    .Item(scNumSerie).Value = dr.Item(scNumSerie)
                    .Item(scID_Ubicacion).Value = AppGlobals.Functions.Formato(dr.Item(scID_Ubicacion), tvTipoCampo.tvtNumericoEntero, _
                                                                               m_Empresa.DecimalImportesVenta, True, False) & ""

                End With
            Next

            ' Sorting reorders the rows, so the indices in m_ProductoFila no longer match
            ' afterwards; the next refill clears them first.
            DataGrid.Sort(DataGrid.Columns(dofUnidades), System.ComponentModel.ListSortDirection.Descending)
        End Using
        ' Layout and cursor are restored only when the fill finishes without an exception.
        DataGrid.ResumeLayout()
        Call AppGlobals.SetFormCursor(Me.FindForm(), False)
    End Sub

#End Region

#Region "Controles"


    Private Sub DataGrid_KeyPress(ByVal sender As Object, _
                                  ByVal e As System.Windows.Forms.KeyPressEventArgs) _
                                  Handles DataGrid.KeyPress

        Dim eKeyChar As Integer = Asc(e.KeyChar)

        ' Three ranges pass: Keys.A to Keys.Z (65–90), digits 48–57 and lowercase 97–122, since
        ' AndAlso binds before OrElse. A matching key goes to the search box and is marked handled
        ' so the grid ignores it.
        If eKeyChar >= Keys.A AndAlso eKeyChar <= Keys.Z OrElse eKeyChar >= 48 AndAlso eKeyChar <= 57 _
                OrElse eKeyChar >= 97 AndAlso eKeyChar <= 122 Then
            Call SearchBox.DarFoco(CStr(e.KeyChar), False)
            e.Handled = True
        End If
    End Sub


    ''' <summary>
    ''' SearchBox raises Buscar with ByRef arguments and gets this grid and toolbar back to search
    ''' in.
    ''' </summary>
    Private Sub SearchBox_Buscar(ByRef dgv As System.Windows.Forms.DataGridView, ByRef ts As System.Windows.Forms.ToolStrip) Handles SearchBox.Buscar
        dgv = DataGrid
        ts = ToolBar
    End Sub


#End Region

    ''' <summary>
    ''' Moves focus to the grid through the shared helper.
    ''' </summary>
    Public Sub FocusGrid()
        AppGlobals.Functions.DarFoco(DataGrid, False)
    End Sub

End Class
