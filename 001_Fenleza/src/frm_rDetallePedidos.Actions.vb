' Holds the actions behind a report form that lists order detail lines in one grid per filter tab,
' plus a separate orders grid. The actions open the document, product record or order behind a
' selected row, step to a neighbouring row from an opened detail form, build and track the filter
' grids, add total rows, print, and adjust commissions. Filter grids live in the shared
' _filterTotals collection, keyed by filter name. AddFilterTab creates or reuses a grid and marks
' it Revisado, and ClearFilters later disposes the grids not marked, or all of them.
' OpenSelectedDocument hands MoveSelection to the forms it opens, so those forms can step through
' this grid's rows and reopen the next document through OpenSelectedDocument. After a commission
' window closes, the last row of the current grid and of the orders grid is removed and
' AddSummaryRows appends fresh totals.
Imports System.Threading

Imports DrataLor
Imports DrataLor.Estructuras

Partial Public Class frm_rDetallePedidos
    Inherits frmDatos

    '------------------------------------------------------------------------------------------
    'CLASES DE USO EXCLUSIVO
    '

    '------------------------------------------------------------------------------------------

    '------------------------------------------------------------------------------------------
    '   Abre el documento de la fila elegida en el dataGridView que contiene el detalle
    '------------------------------------------------------------------------------------------
    Private Sub OpenSelectedDocument(ByVal grid As DataGridView)
        '--------------------------------------------------------------------------------------
        '   Si no hay ninguna fila elegida,
        '    no hay nada que hacer
        '--------------------------------------------------------------------------------------
        If grid.SelectedRows.Count = 0 Then
            Exit Sub
        End If

        '----------------------------------        
        '   id del documento
        '---------------------------------- 
        Dim idDocumento As Int64 = AppGlobals.Functions.ItemID(grid, "ID Documento")
        ' A zero document ID is taken as no document to open, so the method returns before
        ' querying the database.
        If idDocumento = 0 Then
            Exit Sub
        End If

        ' tipo and idObjeto are declared outside the Using block because they are filled inside it
        ' and used after the DataTable is disposed.
        Dim tipo As dcTipoObjeto
        Dim idObjeto As Int64

        '--------------------------------------------------------------------------------------
        '   Recupero los datos del documento
        '--------------------------------------------------------------------------------------
        Using tabla As DataTable = AppGlobals.Connection.Consultar("select * from Documentos where ID = " & CStr(idDocumento), True)
            ' Only the first row of the result is read; the query filters on the document ID taken
            ' from the grid.
            With tabla.Rows(0)
                ' The stored Tipo value is converted to dcTipoObjeto and decides which detail form
                ' opens below. ID_Objeto is passed on to that form as its related object.
                tipo = CType(CInt(.Item("Tipo")), dcTipoObjeto)
                idObjeto = CLng(.Item("ID_Objeto"))
                Dim idConcepto As Int64 = CLng(.Item("ID_Concepto"))
            End With
        End Using

        ' Only DocumentoPedido and Anticipos open a form; for any other document type the method
        ' ends without doing anything.
        Select Case tipo

            ' Passing MoveSelection as the NavegacionHandler lets the opened form ask for the
            ' previous or next document. That moves the selection in this grid and calls
            ' OpenSelectedDocument again for the new row.
            Case dcTipoObjeto.DocumentoPedido
                '-----------------------------------------------------------------------------------
                'muestro la consulta del pedido elegido
                '-----------------------------------------------------------------------------------
                AppGlobals.OpenFormByName("frm_PedidosDetalle", Empresa, idDocumento, tipo, 0, idObjeto, 0, _objectType, Nothing, Nothing, Nothing, New frmDatos.NavegacionHandler(AddressOf MoveSelection), False, 0, 0, 0)

            ' Uses the same argument layout as the order case, including the navigation callback,
            ' but opens the advance detail form.
            Case dcTipoObjeto.Anticipos
                '-----------------------------------------------------------------------------------
                'muestro la consulta del anticipo elegido
                '-----------------------------------------------------------------------------------
                AppGlobals.OpenFormByName("frm_AnticipoDetalle", Empresa, idDocumento, tipo, 0, idObjeto, 0, _objectType, Nothing, Nothing, Nothing, New frmDatos.NavegacionHandler(AddressOf MoveSelection), False, 0, 0, 0)

        End Select

    End Sub
    '------------------------------------------------------------------------------------------

    '------------------------------------------------------------------------------------------
    '   Consulta la ficha del producto
    '------------------------------------------------------------------------------------------
    Private Sub ProcessSelected(ByVal grid As DataGridView)
        '-------------------------
        '   si no tiene fila
        '   elegida, me voy
        '-------------------------
        If grid.SelectedRows.Count = 0 Then
            Exit Sub
        End If

        '-------------------------
        '   ID del doc
        '-------------------------
        Dim idProducto As Int64 = AppGlobals.Functions.ItemID(grid, "ID Producto")
        ' The product ID comes from the "ID Producto" column that AddFilterTab adds to every
        ' filter grid. A zero value means there is no product to show.
        If idProducto = 0 Then
            Exit Sub
        End If

        ' The product record opens with the Sistema object type and no navigation handler, so it
        ' offers no previous or next stepping through this grid.
        AppGlobals.OpenFormByName("frm_FichaEntidad40", Empresa, idProducto, 0, 0, 0, 0, dcTipoObjeto.Sistema, Nothing, Nothing, Nothing, Nothing, False, 0, 0, 0)

    End Sub
    '------------------------------------------------------------------------------------------

    '------------------------------------------------------------------------------------------
    '   Cambio de documento en las fichas
    '------------------------------------------------------------------------------------------
    Private Sub MoveSelection(ByVal direccion As Byte, ByRef cancelado As Boolean)
        ' Called back by the detail forms opened from OpenSelectedDocument. direccion chooses the
        ' neighbouring row, and cancelado reports whether the move happened.
        Dim grid As DataGridView
        Dim fila As Int32

        ' cancelado starts as True so that every early exit below tells the caller no move took
        ' place. It only becomes False after the new document has been opened.
        cancelado = True
        '-----------------------------------------------------------------------------------
        '   Si no hay pestaña, o está vacía o el control que alberga no es
        '   un datagrid, no hay nada que hacer
        '-----------------------------------------------------------------------------------    
        grid = GetCurrentGrid(True)
        ' GetCurrentGrid(True) returns Nothing when the active tab is empty or its grid's Tag is
        ' not 1, so unmarked grids cannot be navigated.
        If grid Is Nothing Then
            Exit Sub
        End If
        If grid.SelectedRows.Count = 0 Then
            Exit Sub
        End If

        ' Navigation works from the first selected row only.
        fila = grid.SelectedRows(0).Index

        ' 1 means previous and 2 means next. Any other value leaves fila unchanged, so the same
        ' row is reselected and its document is reopened.
        Select Case direccion
            Case 1 'documento anterior
                ' At the first row (index 0) there is no previous document, so the move is refused
                ' and cancelado stays True.
                If fila - 1 < 0 Then
                    Exit Sub
                End If
                fila -= 1

            Case 2 'siguiente documento
                ' The last valid index is RowCount - 1. For example, with 5 rows and row 4
                ' selected, 4 + 1 > 4 holds and the move is refused.
                If fila + 1 > grid.RowCount - 1 Then
                    Exit Sub
                End If
                fila += 1

        End Select

        ' The old row is unselected before the new one is selected, so that only the target row is
        ' selected when OpenSelectedDocument reads the selection.
        grid.SelectedRows(0).Selected = False
        grid.Rows(fila).Selected = True
        OpenSelectedDocument(grid)
        cancelado = False
    End Sub

    '------------------------------------------------------------------------------------------

    '------------------------------------------------------------------------------------------
    '   Aquí entra si se selecciona el menú Ver Pedido, en el detalle de las fichas
    '------------------------------------------------------------------------------------------
    Private Sub ViewSelected(ByVal grid As DataGridView)
        Dim idPedido As Long

        ' The order ID is read from the "ID Pedido" column. Unlike the other openers, this method
        ' does not check SelectedRows first and relies on the zero test below.
        idPedido = AppGlobals.Functions.ItemID(grid, "ID Pedido")

        If idPedido = 0 Then
            Exit Sub
        End If

        ' Opens the order detail form for the order ID, with the Sistema object type and without a
        ' navigation callback.
        AppGlobals.OpenFormByName("frm_PedidosDetalle", Empresa, idPedido, 2, 0, 0, 0, dcTipoObjeto.Sistema, Nothing, Nothing, Nothing, Nothing, False, 0, 0, 0)

    End Sub
    '------------------------------------------------------------------------------------------

    '------------------------------------------------------------------------------------------
    '   Si se eliminan las pages de los datagrids
    '------------------------------------------------------------------------------------------
    Private Sub ClearFilters(ByVal todos As Boolean)
        ' _filterTotals is walked by 1-based position, as its Remove and Item calls use VB
        ' Collection positions and keys.
        Dim indice As Int32 = 1
        Do While indice <= _filterTotals.Count
            With CType(_filterTotals(indice), celTotalFiltro)
                If Not .Revisado Or todos Then
                    ' Detaching the two handlers attached in AddFilterTab before Dispose keeps the
                    ' form from holding references to the disposed grid.
                    RemoveHandler .Filtro.CellDoubleClick, New DataGridViewCellEventHandler(AddressOf OnGridCellClick)
                    RemoveHandler .Filtro.KeyDown, New KeyEventHandler(AddressOf OnGridKeyDown)
                    .Dispose()
                    _filterTotals.Remove(indice)
                    ' After a removal the following items shift down one position, so indice is
                    ' stepped back and the increment below revisits the same position. For
                    ' example, when item 2 of 3 is removed, indice goes 2, 1, 2, and the former
                    ' item 3 is checked next.
                    indice -= 1
                End If
            End With
            indice += 1
        Loop
        If todos Then
            _filterTotals.Clear()

            GetGridOrders().Rows.Clear()
            '---------------------
        End If
        ' The memory cleanup helper runs whether or not anything was removed.
        AppGlobals.Functions.LimpiarMemoria()
    End Sub

    ''' <summary>
    ''' Returns the filter grid for a filter name, building it the first time with all its columns,
    ''' handlers and visibility. Later calls with the same name reuse the stored grid. Either way
    ''' the grid is marked Revisado, which keeps it through ClearFilters(False).
    ''' </summary>
    Private Function AddFilterTab(ByVal nombreFiltro As String, ByVal titulo As String) As celTotalFiltro
'------------------------------------------------------------------------------------------
'       Crear el control datagrid para el detalle de los documentos
'------------------------------------------------------------------------------------------
        Dim totalFiltro As celTotalFiltro

        '----------------------------------------------------------
        '   si no viene el nombre, lo recupero del sistema; si no,
        '   mantengo el contenido del parámetro
        '----------------------------------------------------------
        If nombreFiltro.Length = 0 Then
            ' An empty filter name or title falls back to the ReporteEstado system parameter, so a
            ' grid is still created under a usable key and caption.
            nombreFiltro = _
                AppGlobals.Variables.MostrarSistema(String.Empty, dcParametroSistemaEntidad.ReporteEstado)
        End If
        '----------------------------------------------------------

        If titulo.Length = 0 Then
            titulo = _
                AppGlobals.Variables.MostrarSistema(String.Empty, dcParametroSistemaEntidad.ReporteEstado)
        End If
        '----------------------------------------------------------
        '   Buscar el control. Si no está creado, lo creo
        '----------------------------------------------------------
        nombreFiltro = nombreFiltro.Replace(" "c, "_"c)

        ' The key lookup uses the underscored name. For example, "Zona Norte" and "Zona_Norte"
        ' both map to the stored key "Zona_Norte" and reuse the same grid.
        If Not _filterTotals.Contains(nombreFiltro.Replace(" "c, "_"c)) Then
            '------------------------------------------------------
            '   añado el elemento a la coleccion
            '------------------------------------------------------      
            Dim nuevoFiltro As New celTotalFiltro(GetTabMain(), GetGridOrders(), nombreFiltro, titulo, -1)
            ' The new wrapper is built on the main tab control and the orders grid. Its grid is
            ' named "Detalle" while the columns are added and gets the filter name near the end.
            totalFiltro = nuevoFiltro
            '------------------------------------------------------
            totalFiltro.Filtro.Name = "Detalle"
            '------------------------------------------------------
            '   Para agrupacion de pedidos se quita el concepto
            '------------------------------------------------------
            If _objectType = dcTipoObjeto.Pedidos Then
                ' The Documento column gets a different numeric argument when the form works with
                ' the Pedidos object type, and the same argument in every other case.
                AppGlobals.AddGridColumn(Nombre, totalFiltro.Filtro, "Documento", 3, 80, DataGridViewContentAlignment.NotSet, tvTipoCampo.Texto40Cadena, 0, String.Empty)
            Else
                AppGlobals.AddGridColumn(Nombre, totalFiltro.Filtro, "Documento", 18, 80, DataGridViewContentAlignment.NotSet, tvTipoCampo.Texto40Cadena, 0, String.Empty)
            End If
            '------------------------------------------------------

            '------------------------------------------------------
            '   Sin ponerlo a visible!
            '------------------------------------------------------
            AppGlobals.AddGridColumn(Nombre, totalFiltro.Filtro, "ID Producto", 1, 200, DataGridViewContentAlignment.NotSet, tvTipoCampo.Texto40Cadena, 0, String.Empty)


            '------------------------------------------------------
            '   Para  agrupacion de pedidos, se pone estado
            '------------------------------------------------------
            AppGlobals.AddGridColumn(Nombre, totalFiltro.Filtro, "Serie Documento", 2, 80, DataGridViewContentAlignment.NotSet, tvTipoCampo.Texto40Cadena, 0, String.Empty)

            '-------------------------------------------------------------------------------------
            'Si esta activada la agrupacion de productos no se muestran los siguientes campos
            '-------------------------------------------------------------------------------------
            AppGlobals.AddGridColumn(Nombre, totalFiltro.Filtro, "Producto", 4, 120, DataGridViewContentAlignment.NotSet, tvTipoCampo.Texto40Cadena, 0, String.Empty)

            ' Columns are added in a fixed order for every grid. SetColumnVisible and the
            ' checklist loop below depend on that order, because both address columns by index.
            AppGlobals.AddGridColumn(Nombre, totalFiltro.Filtro, "EAN", 22, 120, DataGridViewContentAlignment.NotSet, tvTipoCampo.Texto40Cadena, 0, String.Empty)

            '------------------------------------------------------
            '   Clientes
            '------------------------------------------------------
            AppGlobals.AddGridColumn(Nombre, totalFiltro.Filtro, "C.I.F./D.N.I.", 9, 120, DataGridViewContentAlignment.BottomLeft, tvTipoCampo.Texto40Cadena, 0, String.Empty)
            AppGlobals.AddGridColumn(Nombre, totalFiltro.Filtro, "Código Cliente", 10, 120, DataGridViewContentAlignment.BottomLeft, tvTipoCampo.Texto40Cadena, 0, String.Empty)
            AppGlobals.AddGridColumn(Nombre, totalFiltro.Filtro, "Razón Social", 11, 120, DataGridViewContentAlignment.BottomLeft, tvTipoCampo.Texto40Cadena, 0, String.Empty)
            AppGlobals.AddGridColumn(Nombre, totalFiltro.Filtro, "Nombre Comercial", 12, 150, DataGridViewContentAlignment.BottomLeft, tvTipoCampo.Texto40Cadena, 0, String.Empty)
            AppGlobals.AddGridColumn(Nombre, totalFiltro.Filtro, "Forma Pago", 16, 80, DataGridViewContentAlignment.BottomCenter, tvTipoCampo.Texto40Cadena, 0, String.Empty)
            '------------------------------------------------------

            AppGlobals.AddGridColumn(Nombre, totalFiltro.Filtro, "Fecha Documento", 14, 80, DataGridViewContentAlignment.BottomRight, tvTipoCampo.Numero, _datosEmpresa.DecimalCantidades, String.Empty)
            AppGlobals.AddGridColumn(Nombre, totalFiltro.Filtro, "Unidades", 13, 80, DataGridViewContentAlignment.BottomRight, tvTipoCampo.Numero, _datosEmpresa.DecimalCantidades, String.Empty)
            '--------------------------------------------------------------
            '   Unidades recibidas
            '--------------------------------------------------------------
            AppGlobals.AddGridColumn(Nombre, totalFiltro.Filtro, "Unidades Hechas", 17, 80, DataGridViewContentAlignment.BottomRight, tvTipoCampo.Numero, _datosEmpresa.DecimalCantidades, String.Empty)
            AppGlobals.AddGridColumn(Nombre, totalFiltro.Filtro, "Tipo IVA", 8, 90, DataGridViewContentAlignment.MiddleCenter, tvTipoCampo.Clasificador40, 0, String.Empty)
            AppGlobals.AddGridColumn(Nombre, totalFiltro.Filtro, "% Descuento", 5, 100, DataGridViewContentAlignment.MiddleRight, tvTipoCampo.Numero, _datosEmpresa.DecimalImportesVenta, String.Empty)
            AppGlobals.AddGridColumn(Nombre, totalFiltro.Filtro, "% Gasto", 15, 100, DataGridViewContentAlignment.MiddleRight, tvTipoCampo.Numero, _datosEmpresa.DecimalImportesVenta, String.Empty)

            AppGlobals.AddGridColumn(Nombre, totalFiltro.Filtro, "Importe Bruto", 6, 100, DataGridViewContentAlignment.MiddleRight, tvTipoCampo.Numero, _datosEmpresa.DecimalImportesVenta, String.Empty)

            '----------------------------------------------------------------------------
            '   añadimos las columnas de los recargos
            '----------------------------------------------------------------------------
            For Each impuesto As celImpuesto In TaxItems
                ' Each tax item adds a column named "Importe Recargo " plus its number, with the
                ' tax name as the last argument. AddSummaryRows builds the same names for its
                ' totals, so both places must stay in step.
                AppGlobals.AddGridColumn(Nombre, totalFiltro.Filtro, "Importe Recargo " & CStr(impuesto.Numero), 0, 100, DataGridViewContentAlignment.MiddleRight, tvTipoCampo.Numero, _datosEmpresa.DecimalImportesVenta, impuesto.Nombre)
            Next
            '-----------------------------------------------------------------------------
            AppGlobals.AddGridColumn(Nombre, totalFiltro.Filtro, "Importe Descuentos", 7, 100, DataGridViewContentAlignment.MiddleRight, tvTipoCampo.Numero, _datosEmpresa.DecimalImportesVenta, String.Empty)

            AppGlobals.AddGridColumn(Nombre, totalFiltro.Filtro, "Fecha Estado", 21, 100, DataGridViewContentAlignment.MiddleCenter, tvTipoCampo.Clasificador40, 0, String.Empty)
            AppGlobals.AddGridColumn(Nombre, totalFiltro.Filtro, "Estado", 19, 100, DataGridViewContentAlignment.NotSet, tvTipoCampo.Texto40Cadena, 0, String.Empty)
            AppGlobals.AddGridColumn(Nombre, totalFiltro.Filtro, "Usuario", 20, 120, DataGridViewContentAlignment.NotSet, tvTipoCampo.Texto40Cadena, 0, String.Empty)

            '----------------------------------
            '   serie específica
            '----------------------------------
            If AppGlobals.Connection.SerieEspecial Then
                ' The "Serie Específica" column exists only when the connection reports
                ' SerieEspecial, so later column indexes can differ between connections.
                AppGlobals.AddGridColumn(Nombre, totalFiltro.Filtro, "Serie Específica", 25, 90, DataGridViewContentAlignment.MiddleCenter, tvTipoCampo.Clasificador40, 0, String.Empty)
            End If

            ' A Tag of -1 marks a column as hidden for good. The loop below hides it, and the
            ' checklist loop cannot show it again because it requires a Tag above -1.
            If _objectType = dcTipoObjeto.Vencimientos Then

                totalFiltro.Filtro.Columns("Serie Documento").Tag = -1
                totalFiltro.Filtro.Columns("Código Cliente").Tag = -1
                totalFiltro.Filtro.Columns("C.I.F./D.N.I.").Tag = -1
                totalFiltro.Filtro.Columns("Forma Pago").Tag = -1
                totalFiltro.Filtro.Columns("Fecha Documento").Tag = -1
                totalFiltro.Filtro.Columns("Nombre Comercial").Tag = -1
                totalFiltro.Filtro.Columns("Razón Social").Tag = -1

            End If

            ' This check uses _currentObjectType, not _objectType, to hide "Serie Documento" for
            ' ArticulosProveedor.
            Select Case _currentObjectType
                Case dcTipoObjeto.ArticulosProveedor
                    totalFiltro.Filtro.Columns("Serie Documento").Tag = -1
            End Select

            ' With _compactMode set to 1 the Estado column is marked permanently hidden as well.
            If _compactMode = 1 Then
                totalFiltro.Filtro.Columns("Estado").Tag = -1
            End If

            '--------------------------------------------------------------------------------------
            '   seleccionar columnas asignadas
            '--------------------------------------------------------------------------------------
            totalFiltro.Filtro.Name = nombreFiltro
            '--------------------------------------------------------------------------------------

            AddHandler totalFiltro.Filtro.CellDoubleClick, New DataGridViewCellEventHandler(AddressOf OnGridCellClick)
            ' These handlers are removed again in ClearFilters before the grid is disposed.
            AddHandler totalFiltro.Filtro.KeyDown, New KeyEventHandler(AddressOf OnGridKeyDown)

            For Each columna As DataGridViewColumn In totalFiltro.Filtro.Columns
                ' The Tag is converted with CInt, so each column's Tag must hold a number or
                ' nothing. Nothing converts to 0 and leaves the column visible here.
                If CInt(columna.Tag) = -1 Then
                    columna.Visible = False
                End If
            Next

            '--------------------------------------------------------------------------------------
            '   muestro las columnas checkeadas
            '--------------------------------------------------------------------------------------
            For Each elemento As ListViewItem In SelectionFilter.Lista.Items
                With totalFiltro
                    ' Each checklist item's Tag is a column index. For example, a checked item
                    ' tagged 4 shows column 4 unless that column's Tag is -1, and an unchecked
                    ' item hides it.
                    .Filtro.Columns(CInt(elemento.Tag)).Visible = (elemento.Checked And CInt(.Filtro.Columns(CInt(elemento.Tag)).Tag) > -1)
                End With
            Next
            '--------------------------------------------------------------------------------------
            _filterTotals.Add(nuevoFiltro, nombreFiltro)
        Else
            '------------------------------------------------------
            '   recupero el dataGrid
            '------------------------------------------------------
            totalFiltro = CType(_filterTotals.Item(nombreFiltro), celTotalFiltro)
        End If

        ' Revisado is set for both new and reused grids, so the grids requested in the current
        ' pass are kept by ClearFilters(False).
        totalFiltro.Revisado = True
        Return totalFiltro

    End Function


    ''' <summary>
    ''' Only the first control on the selected tab is considered, and it is cast to DataGridView, so
    ''' every tab page must hold its grid as its first control.
    ''' </summary>
    Private Function GetCurrentGrid(ByVal soloMarcado As Boolean) As DataGridView
'------------------------------------------------------------------------------------------
'   (i) soloMarcado : Si True y el tag del control es distinto de 1, null
'   (o) GetCurrentGrid: el datagrid activo
'------------------------------------------------------------------------------------------
        Dim control As Control

        '------------------------------------------------------------------------------------------
        '   Si el tab no tiene nada, me voy!
        '------------------------------------------------------------------------------------------
        If GetTabMain().SelectedTab.Controls.Count = 0 Then
            ' An empty tab has no grid to return, so callers such as MoveSelection must handle
            ' Nothing.
            Return Nothing
        End If

        control = GetTabMain().SelectedTab.Controls(0)
        '------------------------------------------------------------------------------------------
        '   Si el tag del control es 1, me devuelve el datagrid, si no, me devuelve null
        '------------------------------------------------------------------------------------------
        If CByte(CType(control, DataGridView).Tag) = 1 Or (Not soloMarcado) Then
            ' Returned when the grid's Tag is 1 or soloMarcado is False. Because Or does not
            ' short-circuit, the Tag is converted to Byte in both cases and must hold a value that
            ' converts.
            Return CType(control, DataGridView)
        Else
            Return Nothing
        End If

    End Function

    ''' <summary>
    ''' suspender 1 suspends layout on the orders grid and every filter grid; any other value
    ''' resumes it. Calls are meant to come in pairs around bulk updates.
    ''' </summary>
    Private Sub SetLayoutSuspended(ByVal suspender As Byte)
        Dim totalFiltro As celTotalFiltro

        '-------------------------------------------------------------
        '   Para evitar redibujos al actualizar datos
        '-------------------------------------------------------------
        If suspender = 1 Then
            GetGridOrders().SuspendLayout()
        Else
            GetGridOrders().ResumeLayout()
        End If
        '-------------------------------------------------------------
        For Each totalFiltro In _filterTotals
            '----------------------------------------------------------

            If suspender = 1 Then
                totalFiltro.Filtro.SuspendLayout()
            Else
                totalFiltro.Filtro.ResumeLayout()
            End If
            '----------------------------------------------------------
        Next

    End Sub

    ''' <summary>
    ''' Appends a sum line to the orders grid and to each filter grid except those named "Detalle",
    ''' then totals the amount columns. The orders grid is grouped by "Serie Documento" and the
    ''' filter grids by "Documento".
    ''' </summary>
    Private Sub AddSummaryRows()
        Dim totalFiltro As celTotalFiltro

        Dim impuesto As celImpuesto

        '------------------------------------------------------------------------------------------
        '   cambio Totales
        '------------------------------------------------------------------------------------------        
        AppGlobals.Functions.AgregarLineaSuma(GetGridOrders(), "Serie Documento", _datosEmpresa.DecimalImportesVenta)
        '------------------------------------------------------------------------------------------
        '   Agrupar
        '------------------------------------------------------------------------------------------
        Dim columnas() As String

        ' ReDim columnas(3) gives four slots, indexes 0 to 3, for the fixed amount columns.
        ReDim columnas(3)

        columnas(0) = "Importe Bruto"
        columnas(1) = "Importe Descuentos"
        columnas(2) = "Base Imponible"
        columnas(3) = "Importe IVA"

        For Each impuesto In TaxItems
            ' Each tax item grows the array by one slot and fills it. For example, with taxes
            ' numbered 1 and 2 the array ends with six names, "Importe Recargo 1" at index 4 and
            ' "Importe Recargo 2" at index 5.
            ReDim Preserve columnas(columnas.Length)
            columnas(columnas.Length - 1) = "Importe Recargo " & impuesto.Numero
        Next
        ' The row index RowCount - 1 is read after AgregarLineaSuma has run, so it refers to the
        ' grid's last row at that point.
        AppGlobals.Functions.ProcesarColumnaSuma(GetGridOrders(), columnas, GetGridOrders().RowCount - 1, "Serie Documento", 0, Nothing)

        For Each totalFiltro In _filterTotals
            '------------------------------------------------------------------------------------------
            '   no tiene agrupacion
            '------------------------------------------------------------------------------------------
            If totalFiltro.NombreFiltro = "Detalle" Then
                Continue For
            End If

            AppGlobals.Functions.AgregarLineaSuma(totalFiltro.Filtro, "ID Producto", _datosEmpresa.DecimalImportesVenta)
            '------------------------------------------------------------------------------------------
            '   Agrupar
            '------------------------------------------------------------------------------------------
            ReDim columnas(3)

            columnas(0) = "Importe Bruto"
            columnas(1) = "Importe Descuentos"
            columnas(2) = "Base Imponible"
            columnas(3) = "Importe IVA"

            For Each impuesto In TaxItems
                ReDim Preserve columnas(columnas.Length)
                columnas(columnas.Length - 1) = "Importe Recargo " & impuesto.Numero
            Next
            AppGlobals.Functions.ProcesarColumnaSuma(totalFiltro.Filtro, columnas, totalFiltro.Filtro.RowCount - 1, "Documento", 0, Nothing)
        Next
    End Sub

    ''' <summary>
    ''' Prints or previews the given grid, leaving out the ID and tax number columns. The title
    ''' joins the report profile name, the form caption, the date range and the caption of the tab
    ''' that holds the grid.
    ''' </summary>
    Private Sub PrintReport(ByVal grid As DataGridView)
        Dim columnasOcultas As String()
        Dim columnasExtra() As String
        Dim impresion As GridPrinter
        '-----------------------------------------------------------------------------------
        '   Filtrar
        '-----------------------------------------------------------------------------------
        columnasOcultas = New String() {"ID Producto", "C.I.F./D.N.I.", "ID Pedido"}
        columnasExtra = New String() {}

        ' grid.Parent is cast to TabPage, so the grid must sit directly on a tab page.
        impresion = New GridPrinter(grid, _reportProfile.NombreReporte & " Pedido" & Me.Text & " del " & GetDateRangeControl().RangoFecha & " " & CType(grid.Parent, TabPage).Text, Empresa, True, columnasOcultas, columnasExtra, False)
        ' The Using block disposes the printer once PrintOrPreview returns. GeneralHabilitado is
        ' passed so the printer can toggle this form while it works.
        Using impresion
            '------------------------------------------------------------------------------------------
            '   indica que hay procesos en ejecucion
            '------------------------------------------------------------------------------------------
            impresion.PrintOrPreview(New clsGeneral.GeneralHabilitadoEventHandler(AddressOf GeneralHabilitado), Me)
        End Using

    End Sub

    ''' <summary>
    ''' Prepares the grids for reloading: the orders grid loses its last row, when it has one, and
    ''' each filter grid is reset through its own Reiniciar.
    ''' </summary>
    Private Sub ResetFilterRows()
        Dim totalFiltro As celTotalFiltro
        '------------------------------------------------------------------------------
        '   quito la última
        '------------------------------------------------------------------------------
        If GetGridOrders().RowCount > 0 Then
            GetGridOrders().RowCount -= 1
        End If
        For Each totalFiltro In _filterTotals
            totalFiltro.Reiniciar()
        Next
    End Sub

    ''' <summary>
    ''' columna is a column index, and it is applied to every filter grid. This works because
    ''' AddFilterTab adds columns in the same order for each grid it builds.
    ''' </summary>
    Private Sub SetColumnVisible(ByVal lista As ocxListaComando, ByVal columna As Int64, ByVal esVisible As Boolean, ByVal nombreGrid As String)
'------------------------------------------------------------------------------------------
'       Seleccion de columnas en el DataGrid
'------------------------------------------------------------------------------------------
'       (i) columna : Numero original de la columna elegida en el grid
'       (i) esVisible : Situación a la que pasa la columna. Visible - No visible
'       (i) nombreGrid : Nombre del grid, donde esta la columna
        Dim nombreLista As String

        nombreLista = lista.Name

        ' Only the list named "ChkColumnas" changes visibility; events from any other list are
        ' ignored.
        If nombreLista = "ChkColumnas" Then
            '------------------------------------------------------
            '   Detalle documentos
            '------------------------------------------------------
            For Each totalFiltro As celTotalFiltro In _filterTotals
                With totalFiltro
                    '------------------------------------------------------
                    '   Detalle de los documentos
                    '------------------------------------------------------
                    With CType(.Filtro.Columns(CInt(columna)), DataGridViewColumn)
                        ' Visible is only written when it differs from the requested state, which
                        ' avoids needless relayouts.
                        If .Visible <> esVisible Then
                            .Visible = esVisible
                        End If
                    End With
                    '------------------------------------------------------
                End With
            Next

        End If

    End Sub

    ''' <summary>
    ''' Opens the commission detail window for the grid and blocks this form until it closes. The
    ''' grid's last row and the orders grid's last row are then removed, and the totals are rebuilt
    ''' with AddSummaryRows.
    ''' </summary>
    Private Sub OpenCommissionDetail(ByVal grid As DataGridView)
        Dim ventana As frm_rDetalleVentasComision
        Dim formulario As frm_rDetalleVentasComision

        '------------------------------------------------------------------------------------------
        '   Nueva ventana
        '------------------------------------------------------------------------------------------
        ventana = New frm_rDetalleVentasComision

        ' The Using block disposes the window only after the polling loop below sees that it has
        ' closed.
        Using ventana
            formulario = ventana
            With formulario
                '------------------------------------------------------------------------------------------
                '   Cargo los datos de la venta
                '------------------------------------------------------------------------------------------
                .Cargar(Empresa, grid)
                '------------------------------------------------------------------------------------------
                AppGlobals.Functions.CentrarForma(Me, ventana)

                .ShowInTaskbar = False
                ' The window is shown modeless. GeneralHabilitado(False) disables this form, and
                ' the loop below keeps messages flowing with DoEvents while it polls Abierto, so
                ' the wait behaves like a modal dialog.
                .Show(Me)

                GeneralHabilitado(False)


            End With
            '------------------------------------------------------------------------------------------
            While formulario.Abierto
                Application.DoEvents()
                Thread.Sleep(AppGlobals.PollIntervalMs)
            End While

            ' Once the window has closed, the form is re-enabled and both grids lose their last
            ' row before AddSummaryRows appends new totals. Both grids must have at least one row
            ' at this point.
            GeneralHabilitado(True)
            '------------------------------------------------------------------------------------------
            '   Quitamos la ultima fila
            '------------------------------------------------------------------------------------------
            grid.Rows.Remove(grid.Rows(grid.RowCount - 1))
            '-------------------------------------------------------------------------------------

            '------------------------------------------------------------------------------------------
            '   Quitamos la última fila del total
            '------------------------------------------------------------------------------------------       
            GetGridOrders().Rows.Remove(GetGridOrders().Rows(GetGridOrders().RowCount - 1))
            '-------------------------------------------------------------------------------------

            AddSummaryRows()

            formulario = Nothing
        End Using

    End Sub

    ''' <summary>
    ''' Same flow as OpenCommissionDetail, but it passes only the first selected row to the
    ''' commission editing window and does nothing when no row is selected.
    ''' </summary>
    Private Sub OpenModifyCommission(ByVal grid As DataGridView)
        Dim formulario As frm_rDetalleVentasModificarComision

        '------------------------------------------------------------------------------------------
        '   si no hay filas seleccionadas, me voy como si no fuera nada conmigo
        '------------------------------------------------------------------------------------------
        If grid.SelectedRows.Count = 0 Then
            Exit Sub
        End If

        '------------------------------------------------------------------------------------------
        '   Nueva ventana
        '------------------------------------------------------------------------------------------
        Using ventana As New frm_rDetalleVentasModificarComision
            formulario = ventana
            With formulario
                '------------------------------------------------------------------------------------------
                '   modificamos el valor del % de comision 
                '------------------------------------------------------------------------------------------
                .Cargar(Empresa, grid.SelectedRows(0))
                '------------------------------------------------------------------------------------------
                AppGlobals.Functions.CentrarForma(Me, ventana)

                .ShowInTaskbar = False
                .Show(Me)

                ' Disabling this form while the window is open stops other actions from changing
                ' the grids until the polling loop ends.
                GeneralHabilitado(False)

            End With
            '------------------------------------------------------------------------------------------
            While formulario.Abierto
                Application.DoEvents()
                Thread.Sleep(AppGlobals.PollIntervalMs)
            End While

            ' After the window closes, the last rows are dropped and the totals rebuilt, so any
            ' commission change is reflected in the sums.
            GeneralHabilitado(True)
            '------------------------------------------------------------------------------------------
            '   Quitamos la ultima fila 
            '------------------------------------------------------------------------------------------
            grid.Rows.Remove(grid.Rows(grid.RowCount - 1))
            '-------------------------------------------------------------------------------------

            '------------------------------------------------------------------------------------------
            '   Quitamos la última fila del total
            '------------------------------------------------------------------------------------------       
            GetGridOrders().Rows.Remove(GetGridOrders().Rows(GetGridOrders().RowCount - 1))
            '-------------------------------------------------------------------------------------

            AddSummaryRows()

            formulario = Nothing
        End Using
    End Sub

    ''' <summary>
    ''' With quitar False the report profile name is shown in the header panel, everything is
    ''' refreshed, and the report reloads only when a profile name is set. With quitar True a
    ''' profile removal form opens for the current object type.
    ''' </summary>
    Private Sub RunDocumentAction(ByVal quitar As Boolean, ByVal indicePerfil As Int64)
'------------------------------------------------------------------------------------------
'   Recargo el combo de perfiles de reportes
'------------------------------------------------------------------------------------------
        If Not quitar Then

            AppGlobals.SetPanelValue(ObtenerPanelCabecera().Controls(StringTable.GetString(-943674371)), StringTable.GetString(-943628425), _reportProfile.NombreReporte, 0)

            RefreshAll()

            If Not _reportProfile.NombreReporte = String.Empty Then
                RefreshReport()
            End If
        Else
            '------------------------------------------------------------------------------------------
            '   Quitamos el perfil
            '------------------------------------------------------------------------------------------
            Select Case _objectType
                Case dcTipoObjeto.Pedidos
                    ' The profile index is passed negated, so 7 is sent as -7. Object types other
                    ' than Pedidos, Vencimientos and Presupuestos open nothing.
                    AppGlobals.OpenFormByName("SETQUITAPerfil", Empresa, -indicePerfil, _objectType, 0, 0, 0, dcTipoObjeto.Sistema, Nothing, Nothing, Nothing, Nothing, False, 0, 0, 0)

                Case dcTipoObjeto.Vencimientos
                    AppGlobals.OpenFormByName("SETQUITAPerfilVencimientos", Empresa, -indicePerfil, _objectType, 0, 0, 0, dcTipoObjeto.Sistema, Nothing, Nothing, Nothing, Nothing, False, 0, 0, 0)
                Case dcTipoObjeto.Presupuestos
                    AppGlobals.OpenFormByName("SETQUITAPerfilPresupuesto", Empresa, -indicePerfil, _objectType, 0, 0, 0, dcTipoObjeto.Sistema, Nothing, Nothing, Nothing, Nothing, False, 0, 0, 0)
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Enables or disables the MnuFicheroAutomatico item on the main tool strip.
    ''' </summary>
    Private Sub SetButtonsEnabled(ByVal habilitar As Boolean)
        '--------------------------------------------------------------------------------------------------
        '   Habilitar las opciones del menu
        '--------------------------------------------------------------------------------------------------
        AppGlobals.Functions.BotonEnabled(GetToolStripMain(), "MnuFicheroAutomatico", habilitar)

    End Sub

    ''' <summary>
    ''' Answers the search control's Buscar event by handing back the active grid, ignoring its Tag
    ''' mark, and the main tool strip.
    ''' </summary>
    Private Sub GetGridAndToolbar(ByRef grid As DataGridView, ByRef barra As ToolStrip) Handles SearchControl.Buscar
        grid = GetCurrentGrid(False)
        barra = GetToolStripMain()
    End Sub

    ''' <summary>
    ''' Runs on a click of the tab control. It moves focus to the new tab's grid, clears the filter
    ''' bar and shows every row again.
    ''' </summary>
    Private Sub OnTabChanged(ByVal sender As Object, ByVal e As EventArgs) Handles TabMain.Click
        AppGlobals.Functions.DarFoco(GetTabMain().SelectedTab.Controls(0), False)
        GetFilterBar().Borrar(String.Empty)

        GetFilterBar().MostrarTodo(GetCurrentGrid(False))

        Dim grid As DataGridView
        With GetCurrentGrid(False)
            ' Setting ScrollBars to None and then to Both makes the grid rebuild its scroll bars
            ' for the newly shown tab.
            .ScrollBars = ScrollBars.None
            .ScrollBars = ScrollBars.Both
        End With
        grid = GetCurrentGrid(False)
        ' Scrolls so the selected row is in view. The first visible cell of that row is used
        ' because FirstDisplayedCell cannot be set to a hidden cell.
        If grid.SelectedRows.Count > 0 Then
            Dim columna As Int32
            For columna = 0 To grid.ColumnCount - 1
                If grid.SelectedRows(0).Cells(columna).Visible Then
                    grid.FirstDisplayedCell = grid.SelectedRows(0).Cells(columna)
                    Exit For
                End If
            Next columna
        End If
    End Sub

End Class
