' Implements the actions of a sales-detail report form. It opens detail, product and sales forms
' from the selected grid row and steps through rows while a detail form is open. It also manages
' FilterTotals, a keyed collection of per-filter total grids (celTotalFiltro) shown in tabs next
' to the main sales grid. CreateTotalFilter builds or reuses a filter grid and marks it reviewed,
' RemoveTotalFilters disposes the grids left unreviewed, and AddSummaryLines appends sum rows to
' the main grid and to the filter grids. The commission methods wait for their form to close, then
' remove the existing last (sum) rows and call AddSummaryLines to rebuild them.
Imports objContenidos

Imports DrataLor
Imports System.Data.SqlClient
Imports objCaptura
Imports DrataLor.Estructuras
Imports System.Security.Cryptography

Partial Public Class frm_rDetalleVentas
    Inherits frmDatos

    ''' <summary>
    ''' Takes the ID from the row's ProductoServicio column and reads its object type and table ID
    ''' from dtObjetoDatos. It then opens the matching detail form and passes NavigateRow as the
    ''' navigation callback, so the opened form can step to the previous or next row of this grid.
    ''' </summary>
    Private Sub OpenDetail(ByVal grid As DataGridView)
        Dim id As Long = AppGlobals.Functions.ItemID(grid, clsProductos.Nombres.ProductoServicio$)
        ' An ID of 0 means there is no usable row, so the lookup is skipped.
        If id = 0& Then Exit Sub

        Dim Tipo As dcTipoObjeto
        Dim tablaId As Long
        Dim campoId As Long
        ' Rows(0) throws if the query returns no row for this ID.
        Using dt As DataTable = AppGlobals.Connection.Consultar("SELECT Tipo, TablaID, CampoID FROM dtObjetoDatos WHERE ID=" & id, True)
            With dt.Rows(0)
                Tipo = CType(.Item("Tipo"), dcTipoObjeto)
                tablaId = CLng(.Item("TablaID"))
                campoId = CLng(.Item("CampoID"))
            End With
        End Using

        ' Only service sheets and personnel records open a form; any other type does nothing.
        Select Case Tipo
            Case dcTipoObjeto.FichaServicio
                AppGlobals.OpenFormByName("frmDesarrolloFichaServicio", Me.Empresa, id, Tipo, &H0&, tablaId, 0, _objectType, Nothing, Nothing, Nothing, New frmDatos.NavegacionHandler(AddressOf NavigateRow), False, 0, 0, 0)
            Case dcTipoObjeto.Personal
                AppGlobals.OpenFormByName("frmDesarrolloFichasALL", Me.Empresa, id, Tipo, &H0&, tablaId, 0, _objectType, Nothing, Nothing, Nothing, New frmDatos.NavegacionHandler(AddressOf NavigateRow), False, 0, 0, 0)
        End Select
    End Sub

    ''' <summary>
    ''' Unlike OpenDetail, this reads the CodigoProd column and opens the product form directly,
    ''' with no navigation callback.
    ''' </summary>
    Private Sub ViewSelectedRecord(ByVal grid As DataGridView)
        If grid.SelectedRows.Count = 0 Then Exit Sub

        Dim id As Long = AppGlobals.Functions.ItemID(grid, clsProductos.Nombres.CodigoProd$)
        If id = 0& Then Exit Sub
        AppGlobals.OpenFormByName("frmProductos", Me.Empresa, id, 0, 0, 0, 0, Nothing, Nothing, Nothing, Nothing, Nothing, False, 0, 0, 0)
    End Sub

    ''' <summary>
    ''' Called back by the detail form: direccion 1 moves up a row and 2 moves down; any other value
    ''' reopens the current row. cancelar starts True, so every early exit tells the caller the move
    ''' failed. For example, on row 0 with direccion 1, fila - 1 = -1 is below 0 and the sub exits
    ''' with cancelar still True.
    ''' </summary>
    Private Sub NavigateRow(ByVal direccion As Byte, ByRef cancelar As Boolean)
        Dim fila As Integer

        cancelar = True
        ' GetSelectedGrid(True) returns a grid only when its Tag is 1, so tabs without that mark
        ' block navigation.
        If GetSelectedGrid(True) Is Nothing Then Exit Sub
        If GetSelectedGrid(True).SelectedRows.Count = 0 Then Exit Sub

        fila = GetSelectedGrid(True).SelectedRows(0).Index
        Select Case direccion
            Case 1
                If fila - 1 < 0 Then Exit Sub
                fila = fila - 1

            Case 2
                ' With RowCount 5 and the last row (4) selected, 4 + 1 > 4, so moving down is
                ' refused.
                If fila + 1 > GetSelectedGrid(True).RowCount - 1 Then Exit Sub
                fila = fila + 1

        End Select
        ' Clears the old selection before selecting the target row, so OpenDetail reads the new
        ' row.
        GetSelectedGrid(True).SelectedRows(0).Selected = False
        GetSelectedGrid(True).Rows(fila).Selected = True
        OpenDetail(GetSelectedGrid(True))
        cancelar = False
    End Sub

    ''' <summary>
    ''' Opens the sales sheet for the row's ProductoServicio ID; the remaining arguments are passed
    ''' as zero or Nothing.
    ''' </summary>
    Private Sub OpenRelatedRecord(ByVal grid As DataGridView)
        Dim id As Long = AppGlobals.Functions.ItemID(grid, clsProductos.Nombres.ProductoServicio$)
        If id = 0& Then Exit Sub
        AppGlobals.OpenFormByName("frmVentasFicha", Me.Empresa, id, 2, 0, 0, 0, Nothing, Nothing, Nothing, Nothing, Nothing, False, 0, 0, 0)
    End Sub

    Private Sub RemoveTotalFilters(ByVal todos As Boolean)
        Dim i As Integer
        Dim total As celTotalFiltro
        i = 1
        Do While i <= FilterTotals.Count
            total = CType(FilterTotals(i), celTotalFiltro)
            If Not total.Revisado Or todos Then
                ' Event handlers are detached before Dispose so the form holds no references to
                ' the disposed grid.
                RemoveHandler total.Filtro.CellDoubleClick, AddressOf OnResultCellClick
                RemoveHandler total.Filtro.KeyDown, AddressOf OnKeyDownReturn
                total.Dispose()
                FilterTotals.Remove(i)
                i = i - 1
            End If
            i = i + 1
        Loop
        If todos Then
            FilterTotals.Clear()
            GetGridVentas().Rows.Clear()
        End If
        AppGlobals.Functions.LimpiarMemoria()
    End Sub

    ''' <summary>
    ''' Blank names and titles fall back to system text 40. Spaces become underscores because the
    ''' name is used both as the collection key and as the grid name. An existing key returns the
    ''' stored grid unchanged; only a new key builds a grid and its columns. Either way the grid is
    ''' marked Revisado, which protects it from the next RemoveTotalFilters(False).
    ''' </summary>
    Private Function CreateTotalFilter(ByVal nombreFiltro As String, ByVal titulo As String) As celTotalFiltro
        If nombreFiltro.Length = 0 Then nombreFiltro = AppGlobals.Variables.MostrarSistema(Sistema, 40)
        If titulo.Length = 0 Then titulo = AppGlobals.Variables.MostrarSistema(Sistema, 40)
        nombreFiltro = nombreFiltro.Replace(" "c, "_"c)

        Dim total As celTotalFiltro
        Dim item As ListViewItem
        Dim columna As DataGridViewColumn

        Dim cImp As celImpuesto

        If Not FilterTotals.Contains(nombreFiltro.Replace(" "c, "_"c)) Then
            total = New celTotalFiltro(GetTabsDetalle(), GetGridVentas(), nombreFiltro, titulo, -1)
            With total
                .Filtro.Name = ""

                ' Client reports get extra columns: the original folio, the billing contact ID and
                ' the collection columns further down.
                If Me._objectType = dcTipoObjeto.Cliente Then
                    AppGlobals.AddGridColumn(Nombre$, .Filtro, clsContactosDatosFactura.Nombres._CodigoContacto$, 3, 80, DataGridViewContentAlignment.NotSet, tvTipoCampo.dcTexto, 0, String.Empty)
                Else
                    AppGlobals.AddGridColumn(Nombre$, .Filtro, clsContactosDatosFactura.Nombres._CodigoContacto$, 25, 80, DataGridViewContentAlignment.NotSet, tvTipoCampo.dcTexto, 0, String.Empty)
                End If
                AppGlobals.AddGridColumn(Nombre$, .Filtro, clsProductos.Nombres.ProductoServicio$, 1, 200, DataGridViewContentAlignment.NotSet, tvTipoCampo.dcTexto, 0, String.Empty)

                AppGlobals.AddGridColumn(Nombre$, .Filtro, clsVentas.Nombres.Fecha$, 31, 100, DataGridViewContentAlignment.NotSet, tvTipoCampo.dcTexto, 0, String.Empty)
                AppGlobals.AddGridColumn(Nombre$, .Filtro, clsVentas.Nombres.Estatus$, 2, 80, DataGridViewContentAlignment.NotSet, tvTipoCampo.dcTexto, 0, String.Empty)

                AppGlobals.AddGridColumn(Nombre$, .Filtro, clsCentrosContables.Nombres.Nombre$, 27, 120, DataGridViewContentAlignment.NotSet, tvTipoCampo.dcTexto, 0, String.Empty)
                AppGlobals.AddGridColumn(Nombre$, .Filtro, clsVentas.Nombres.Folio$, 26, 80, DataGridViewContentAlignment.NotSet, tvTipoCampo.dcTexto, 0, String.Empty)

                If Me._objectType = dcTipoObjeto.Cliente Then
                    AppGlobals.AddGridColumn(Nombre$, .Filtro, clsVentas.Nombres.FolioOriginal$, 30, 50, DataGridViewContentAlignment.BottomLeft, tvTipoCampo.dcTexto, 0, String.Empty)
                    AppGlobals.AddGridColumn(Nombre$, .Filtro, clsContactosDatosFactura.Nombres.ID$, 13, 120, DataGridViewContentAlignment.BottomLeft, tvTipoCampo.dcTexto, 0, String.Empty)
                End If
                AppGlobals.AddGridColumn(Nombre$, .Filtro, clsUnidades.Nombres.Nombre$, 19, 120, DataGridViewContentAlignment.BottomLeft, tvTipoCampo.dcTexto, 0, String.Empty)
                AppGlobals.AddGridColumn(Nombre$, .Filtro, clsMovimientosVenta.Nombres.Instrucciones$, 20, 150, DataGridViewContentAlignment.BottomLeft, tvTipoCampo.dcTexto, 0, String.Empty)
                AppGlobals.AddGridColumn(Nombre$, .Filtro, clsCategorias.Nombres.Nombre$, 23, 80, DataGridViewContentAlignment.BottomCenter, tvTipoCampo.dcTexto, 0, String.Empty)
                ' Quantity columns use the company's quantity decimals; the money columns below
                ' use its sales-amount decimals.
                AppGlobals.AddGridColumn(Nombre$, .Filtro, clsMovimientosVenta.Nombres.Cantidad$, 24, 80, DataGridViewContentAlignment.BottomRight, tvTipoCampo.dcNumero, _datosEmpresa.DecimalCantidades, String.Empty)
                AppGlobals.AddGridColumn(Nombre$, .Filtro, clsUnidades.Nombres.Simbolo$, 12, 90, DataGridViewContentAlignment.MiddleCenter, tvTipoCampo.dcCombo, 0, String.Empty)
                AppGlobals.AddGridColumn(Nombre$, .Filtro, clsMovimientosVenta.Nombres.TipoPrecio$, 22, 90, DataGridViewContentAlignment.MiddleCenter, tvTipoCampo.dcCombo, 0, String.Empty)
                AppGlobals.AddGridColumn(Nombre$, .Filtro, clsAlmacenes.Nombres.Nombre$, 5, 120, DataGridViewContentAlignment.NotSet, tvTipoCampo.dcTexto, 0, String.Empty)
                AppGlobals.AddGridColumn(Nombre$, .Filtro, clsProductos.Nombres.CategoriaDetalle1$, 14, 120, DataGridViewContentAlignment.NotSet, tvTipoCampo.dcTexto, 0, String.Empty)
                AppGlobals.AddGridColumn(Nombre$, .Filtro, clsProductos.Nombres.CategoriaDetalle3$, 29, 120, DataGridViewContentAlignment.NotSet, tvTipoCampo.dcTexto, 0, String.Empty)
                AppGlobals.AddGridColumn(Nombre$, .Filtro, clsMovimientosVenta.Nombres.PrecioUnidad$, 6, 100, DataGridViewContentAlignment.MiddleRight, tvTipoCampo.dcNumero, _datosEmpresa.DecimalImportesVenta, String.Empty)
                AppGlobals.AddGridColumn(Nombre$, .Filtro, clsMovimientosVenta.Nombres.Subtotal$, 7, 100, DataGridViewContentAlignment.MiddleRight, tvTipoCampo.dcNumero, _datosEmpresa.DecimalImportesVenta, String.Empty)
                AppGlobals.AddGridColumn(Nombre$, .Filtro, clsMovimientosVenta.Nombres.Descuento$, 8, 100, DataGridViewContentAlignment.MiddleRight, tvTipoCampo.dcNumero, _datosEmpresa.DecimalImportesVenta, String.Empty)
                AppGlobals.AddGridColumn(Nombre$, .Filtro, clsCondicionesPago.Nombres.Tipo, 28, 80, DataGridViewContentAlignment.MiddleRight, tvTipoCampo.dcNumerico, _datosEmpresa.DecimalImportesVenta, String.Empty)

                'impuestos
                For Each cImp In Me._taxes
                    ' Adds one column per configured tax, named by the tax-column prefix plus the
                    ' tax number, with the tax name passed as the last argument.
                    AppGlobals.AddGridColumn(Nombre$, .Filtro, clsImpuestosMovimientosVenta.NombreColumnaImp$ & cImp.Numero, 0, 100, DataGridViewContentAlignment.MiddleRight, tvTipoCampo.dcNumero, _datosEmpresa.DecimalImportesVenta, cImp.Nombre)
                Next

                AppGlobals.AddGridColumn(Nombre$, .Filtro, clsMovimientosVenta.Nombres.ImporteTotal$, 11, 100, DataGridViewContentAlignment.MiddleRight, tvTipoCampo.dcNumero, _datosEmpresa.DecimalImportesVenta, String.Empty)
                If Me._objectType = dcTipoObjeto.Cliente Then
                    AppGlobals.AddGridColumn(Nombre$, .Filtro, clsMovimientosVenta.Nombres.ImporteCobrado$, 21, 100, DataGridViewContentAlignment.MiddleRight, tvTipoCampo.dcNumero, _datosEmpresa.DecimalImportesVenta, String.Empty)
                    AppGlobals.AddGridColumn(Nombre$, .Filtro, clsVentasCobros.Nombres.UltimaFechaCobro$, 9, 120, DataGridViewContentAlignment.BottomLeft, tvTipoCampo.dcTexto, 0, String.Empty)
                    AppGlobals.AddGridColumn(Nombre$, .Filtro, clsVentasCobros.Nombres.DiasCobro$, 15, 80, DataGridViewContentAlignment.MiddleRight, tvTipoCampo.dcNumero, _datosEmpresa.DecimalImportesVenta, String.Empty)
                    AppGlobals.AddGridColumn(Nombre$, .Filtro, clsVentasCobros.Nombres.DiasVencidos$, 16, 80, DataGridViewContentAlignment.MiddleRight, tvTipoCampo.dcNumerico, _datosEmpresa.DecimalImportesVenta, String.Empty)
                    AppGlobals.AddGridColumn(Nombre$, .Filtro, clsVentasCobros.Nombres.ImporteVencido$, 17, 80, DataGridViewContentAlignment.MiddleRight, tvTipoCampo.dcNumero, _datosEmpresa.DecimalImportesVenta, String.Empty)
                    AppGlobals.AddGridColumn(Nombre$, .Filtro, clsVentas.Nombres.DiasVencidos$, 18, 80, DataGridViewContentAlignment.MiddleRight, tvTipoCampo.dcNumerico, _datosEmpresa.DecimalImportesVenta, String.Empty)
                End If

                ' The special-series columns, including CodigoProd, exist only when the connection
                ' reports SerieEspecial.
                If AppGlobals.Connection.SerieEspecial Then
                    AppGlobals.AddGridColumn(Nombre$, .Filtro, clsSeriesEspeciales.Nombres.Numero$, 33, 100, DataGridViewContentAlignment.NotSet, tvTipoCampo.dcTexto, 0, String.Empty)
                    AppGlobals.AddGridColumn(Nombre$, .Filtro, clsProductos.Nombres.CodigoProd$, 32, 120, DataGridViewContentAlignment.NotSet, tvTipoCampo.dcTexto, 0, String.Empty)
                    AppGlobals.AddGridColumn(Nombre$, .Filtro, clsVentas.Nombres.EstatusSerieEspecial$, 34, 90, DataGridViewContentAlignment.MiddleCenter, tvTipoCampo.dcCombo, 0, String.Empty)
                End If

                ' A Tag of -1 marks a column to hide. CodigoProd is checked with Contains because
                ' it exists only in special-series mode, while the contact-code column is always
                ' added.
                If Me._objectType = dcTipoObjeto.Producto AndAlso .Filtro.Columns.Contains(clsProductos.Nombres.CodigoProd) Then .Filtro.Columns(clsProductos.Nombres.CodigoProd).Tag = -1
                If Me._objectType = dcTipoObjeto.Cliente Then .Filtro.Columns(clsContactosDatosFactura.Nombres._CodigoContacto).Tag = -1

                ' At option level 1 three more columns are hidden, each only if it was added.
                If Me.NivelOpcion = 1 Then
                    If .Filtro.Columns.Contains(clsProductos.Nombres.CodigoProd) Then .Filtro.Columns(clsProductos.Nombres.CodigoProd).Tag = -1
                    If .Filtro.Columns.Contains(clsVentas.Nombres.FolioOriginal) Then .Filtro.Columns(clsVentas.Nombres.FolioOriginal).Tag = -1
                    If .Filtro.Columns.Contains(clsVentas.Nombres.EstatusSerieEspecial) Then .Filtro.Columns(clsVentas.Nombres.EstatusSerieEspecial).Tag = -1
                End If

                ' The grid name is assigned after its columns are built.
                .Filtro.Name = nombreFiltro
                AddHandler .Filtro.CellDoubleClick, AddressOf OnResultCellClick
                AddHandler .Filtro.KeyDown, AddressOf OnKeyDownReturn

                'invisibles
                For Each columna In .Filtro.Columns
                    ' CInt of an unset Tag gives 0, so untagged columns stay visible.
                    If CInt(columna.Tag) = -1 Then columna.Visible = False
                Next

                'visibles
                For Each item In _closeCommandList.Lista.Items
                    ' Each list item's Tag is a column index. A checked item shows its column only
                    ' if that column's Tag is not -1; for example, a checked item pointing at a -1
                    ' column stays hidden.
                    .Filtro.Columns(CInt(item.Tag)).Visible = item.Checked And CInt(.Filtro.Columns(CInt(item.Tag)).Tag) > -1
                Next
            End With

            ' Stored under the underscored name so later calls with the same name reuse this grid.
            FilterTotals.Add(total, nombreFiltro)
        Else
            total = CType(FilterTotals(nombreFiltro), celTotalFiltro)
        End If
        total.Revisado = True

        Return total
    End Function

    ''' <summary>
    ''' Takes the first control of the selected tab as its DataGridView. An empty tab returns
    ''' Nothing. With soloMarcado True, the grid is returned only when its Tag is 1; with False it
    ''' is always returned.
    ''' </summary>
    Private Function GetSelectedGrid(ByVal soloMarcado As Boolean) As DataGridView
        Dim c As Control

        'Grid de la tab seleccionada
        If GetTabsDetalle().SelectedTab.Controls.Count = 0 Then Return Nothing
        c = GetTabsDetalle().SelectedTab.Controls(0)
        If CByte(CType(c, DataGridView).Tag) = 1 Or Not soloMarcado Then Return CType(c, DataGridView) Else Return Nothing
    End Function

    ''' <summary>
    ''' modo 1 suspends layout on the main grid and every filter grid, and any other value resumes
    ''' it, so calls should come in pairs around bulk updates.
    ''' </summary>
    Private Sub SetFilterLayoutSuspended(ByVal modo As Byte)
        Dim total As celTotalFiltro
        If modo = 1 Then GetGridVentas().SuspendLayout() Else GetGridVentas().ResumeLayout()

        For Each total In FilterTotals
            If modo = 1 Then
                total.Filtro.SuspendLayout()
            Else
                total.Filtro.ResumeLayout()
            End If
        Next
    End Sub

    ''' <summary>
    ''' Appends a sum line to the main grid labelled in CantidadUnidad, builds the list of columns
    ''' to total, and sums them into the last row. It then repeats this for each filter grid except
    ''' the one named ProductoServicio, labelled in its ProductoServicio column.
    ''' </summary>
    Private Sub AddSummaryLines()
        Dim ct As celTotalFiltro
        Dim cImp As celImpuesto
        AppGlobals.Functions.AgregarLineaSuma(GetGridVentas(), clsMovimientosVenta.Nombres.CantidadUnidad$, _datosEmpresa.DecimalImportesVenta)

        Dim c() As String = {clsMovimientosVenta.Nombres.PrecioUnidad$, clsMovimientosVenta.Nombres.Subtotal$, clsMovimientosVenta.Nombres.Descuento$, clsMovimientosVenta.Nombres.ImporteTotal$, clsVentasCobros.Nombres.DiasCobro$, clsVentasCobros.Nombres.ImporteVencido$, clsMovimientosVenta.Nombres.ImporteCobrado$}
        'impuestos
        For Each cImp In Me._taxes
            ' ReDim Preserve c(c.Length) raises the upper bound to the old length, adding one
            ' slot. With 2 taxes the list grows from 7 names to 9.
            ReDim Preserve c(c.Length)
            c(c.Length - 1) = clsImpuestosMovimientosVenta.NombreColumnaImp + CStr(cImp.Numero)
        Next

        ' Targets the last row, which the commission methods also treat as the sum row when they
        ' remove it before rebuilding.
        AppGlobals.Functions.ProcesarColumnaSuma(GetGridVentas(), c, GetGridVentas().RowCount - 1, clsMovimientosVenta.Nombres.CantidadUnidad, 0, Nothing)

        For Each ct In FilterTotals
            ' The ProductoServicio grid gets no sum row, and the commission methods skip it when
            ' removing rows.
            If ct.NombreFiltro <> clsProductos.Nombres.ProductoServicio Then
                AppGlobals.Functions.AgregarLineaSuma(ct.Filtro, clsProductos.Nombres.ProductoServicio$, _datosEmpresa.DecimalImportesVenta)
                Dim d() As String = {clsMovimientosVenta.Nombres.PrecioUnidad$, clsMovimientosVenta.Nombres.Subtotal$, clsMovimientosVenta.Nombres.Descuento$, clsMovimientosVenta.Nombres.ImporteTotal$, clsVentasCobros.Nombres.DiasCobro$, clsVentasCobros.Nombres.ImporteVencido$, clsMovimientosVenta.Nombres.ImporteCobrado$}
                For Each cImp In _taxes
                    ReDim Preserve d(d.Length)
                    d(d.Length - 1) = clsImpuestosMovimientosVenta.NombreColumnaImp + CStr(cImp.Numero)
                Next

                AppGlobals.Functions.ProcesarColumnaSuma(ct.Filtro, d, ct.Filtro.RowCount - 1, clsContactosDatosFactura.Nombres._CodigoContacto, 0, Nothing)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Builds the print title from the report name, form text, date range and the tab caption
    ''' joined by decoded separator strings. m lists specific columns handed to GridPrinter, and l
    ''' is an empty array (bound -1). grid.Parent must be a TabPage or the CType throws.
    ''' </summary>
    Private Sub ShowReportPreview(ByVal grid As DataGridView)
        Dim m() As String = {clsProductos.Nombres.ProductoServicio$, clsPrecio.Nombres.Precio$, clsVentasCobros.Nombres.DiasVencidos$, clsVentas.Nombres.DiasVencidos$, clsVentasCobros.Nombres.UltimaFechaCobro$, clsMovimientosVenta.Nombres.Instrucciones$, clsProductos.Nombres.CategoriaDetalle1$}
        Dim l(-1) As String
        Using st As New GridPrinter(grid, _reportProfile.NombreReporte$ & StringDecoder.GetString(-943718069) & Me.Text & StringDecoder.GetString(-943584916) & GetSelectorFecha().RangoFecha & StringDecoder.GetString(-943711179) & CType(grid.Parent, TabPage).Text, Empresa, True, m, l, False)
            ' GeneralHabilitado is passed so the printer can enable or disable the form while it
            ' works; Using disposes the printer afterwards.
            st.PrintOrPreview(New DrataLor.clsGeneral.GeneralHabilitadoEventHandler(AddressOf GeneralHabilitado), Me)
        End Using
    End Sub

    Private Sub ResetTotalFilters()
        Dim c As celTotalFiltro
        ' Drops the main grid's last row (the sum line) only when a row exists, then resets each
        ' filter grid.
        If GetGridVentas().RowCount > 0 Then GetGridVentas().RowCount -= 1
        For Each c In FilterTotals
            c.Reiniciar()
        Next
    End Sub

    ''' <summary>
    ''' Responds only to the list named ProductoServicio and applies visibility at column index
    ''' indice in every filter grid. Visible is assigned only when it differs, which avoids needless
    ''' layout work.
    ''' </summary>
    Private Sub ApplyColumnVisibility(ByVal lista As ocxListaComando, ByVal indice As Long, ByVal mostrar As Boolean, ByVal texto As String)
        Dim total As celTotalFiltro

        Select Case lista.Name
            Case clsProductos.Nombres.ProductoServicio
                For Each total In FilterTotals
                    With total.Filtro.Columns(CInt(indice))
                        If .Visible <> mostrar Then .Visible = mostrar
                    End With
                Next
        End Select
    End Sub

    ''' <summary>
    ''' Does nothing for the ProductoServicio grid. The form is shown modeless with this form as
    ''' owner and the main UI is disabled. The loop then pumps messages and sleeps PollIntervalMs
    ''' until Abierto turns False, which makes the call behave like a modal dialog.
    ''' </summary>
    Private Sub ShowCommissionForm(ByVal grid As DataGridView)
        If grid.Name = clsProductos.Nombres.ProductoServicio Then Exit Sub
        Using f As New frm_rDetalleVentasComision
            With f
                f.Cargar(Me.Empresa, grid)
                AppGlobals.Functions.CentrarForma(Me, f)
                f.ShowInTaskbar = False
                f.Show(Me)
                GeneralHabilitado(False)
                Do While f.Abierto : System.Windows.Forms.Application.DoEvents() : Threading.Thread.Sleep(AppGlobals.PollIntervalMs) : Loop
                GeneralHabilitado(True)
                ' Removes the last row of this grid, of the main grid and of each other filter
                ' grid, so AddSummaryLines recomputes totals from the current cell values.
                grid.Rows.Remove(grid.Rows(grid.RowCount - 1))
                GetGridVentas().Rows.Remove(GetGridVentas().Rows(GetGridVentas().RowCount - 1))
                For Each ct As celTotalFiltro In FilterTotals
                    If ct.NombreFiltro <> clsProductos.Nombres.ProductoServicio Then ct.Filtro.Rows.Remove(ct.Filtro.Rows(ct.Filtro.RowCount - 1))
                Next
                AddSummaryLines()
            End With
        End Using
    End Sub

    ''' <summary>
    ''' Same flow as ShowCommissionForm but needs a selected row and passes only that row to the
    ''' form.
    ''' </summary>
    Private Sub ShowModifyCommissionForm(ByVal grid As DataGridView)
        If grid.SelectedRows.Count = 0 Then Exit Sub
        If grid.Name = clsProductos.Nombres.ProductoServicio Then Exit Sub
        Using f As New frm_rDetalleVentasModificarComision
            With f
                f.Cargar(Me.Empresa, grid.SelectedRows(0))
                AppGlobals.Functions.CentrarForma(Me, f)
                f.ShowInTaskbar = False
                f.Show(Me)
                GeneralHabilitado(False)
                Do While f.Abierto : System.Windows.Forms.Application.DoEvents() : Threading.Thread.Sleep(AppGlobals.PollIntervalMs) : Loop
                GeneralHabilitado(True)
                grid.Rows.Remove(grid.Rows(grid.RowCount - 1))
                GetGridVentas().Rows.Remove(GetGridVentas().Rows(GetGridVentas().RowCount - 1))
                For Each ct As celTotalFiltro In FilterTotals
                    ' The grid itself is skipped here because its last row was already removed
                    ' above, so it loses only one row before AddSummaryLines runs.
                    If ct.NombreFiltro <> clsProductos.Nombres.ProductoServicio AndAlso ct.Filtro IsNot grid Then ct.Filtro.Rows.Remove(ct.Filtro.Rows(ct.Filtro.RowCount - 1))
                Next
                AddSummaryLines()
            End With
        End Using
    End Sub

End Class
