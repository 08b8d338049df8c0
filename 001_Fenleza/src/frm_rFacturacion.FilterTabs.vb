' Builds and maintains a tabbed invoicing report: a main grid plus one filter grid per tab, each
' held in _filterTabs under its name with spaces turned into underscores. GetOrCreateFilterTab
' creates or reuses a tab's grid and marks it Revisado, and RemoveFilterTabs(False) then discards
' every tab left unmarked, so callers mark the tabs still in use before sweeping. AddTotalRows
' appends sum lines to the main grid and the filter grids, and ResetFilterTotals drops the main
' total row and resets each filter before a reload. Opening a row goes through ShowDocumentReport,
' which passes MoveSelectedRow to the opened form so that form can step to neighbouring rows.
Imports DrataLor.Estructuras
Imports DrataLor.clsGeneral

Partial Public Class frm_rFacturacion
    Inherits frmDatos

    ''' <summary>
    ''' Tax entries; each one adds one amount column to every new filter grid and one field to the
    ''' summed columns, so the columns and the totals follow the same list.
    ''' </summary>
    Private _taxList As Collection
    ''' <summary>
    ''' Items whose Tag is a column index and whose Checked state sets that column's visibility in
    ''' each newly built filter grid.
    ''' </summary>
    Private _commandList As DrataLor.ocxListaComando
    ''' <summary>
    ''' One-based Collection of celTotalFiltro, keyed by the underscore-normalised filter name.
    ''' </summary>
    Private _filterTabs As Collection
    ''' <summary>
    ''' Object kind the report covers; it picks one column's numeric argument, hides extra columns
    ''' for Cobro, chooses the form opened in RefreshReportState and is passed to most opened forms.
    ''' </summary>
    Private _objectType As DrataLor.Estructuras.dcTipoObjeto
    ''' <summary>
    ''' Supplies the report name shown in the header panel and the print title; an empty name stops
    ''' RefreshReportState from loading rows.
    ''' </summary>
    Private _reportProfile As DrataLor.frmPerfilreporte

    ''' <summary>
    ''' Reads the selected row's ID, looks up its series type, document number and link, and opens a
    ''' form chosen by type and by whether a link exists. An ID of 0 means no selection and does
    ''' nothing.
    ''' </summary>
    Private Sub ShowDocumentReport(ByVal Grid As DataGridView)
        Dim detalle As Long
        Dim comprobante As Long
        Dim vinculo As Long
        Dim TipoSerie As dcTipoObjeto
        Dim dr As DataRow

        detalle = AppGlobals.Functions.ItemID(Grid)

        If detalle = 0 Then
            Exit Sub
        End If

        ' The ID is appended to the query text; only the first returned row is read.
        Using tabla As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943662008) & detalle, True)
            dr = tabla.Rows(0)
            TipoSerie = dr(StringDecoder.GetString(-943717850))
            comprobante = dr(StringDecoder.GetString(-943716875))
            vinculo = dr(StringDecoder.GetString(-943714588))
            dr = Nothing
        End Using

        ' Example: a ComprobanteSerieFacInt row with vinculo 0 opens one form with the series type
        ' and document number; with vinculo 5 it opens another form as VentasContado, passing 5 as
        ' the linked ID and 0 as the document number.
        Select Case TipoSerie
            Case dcTipoObjeto.ComprobanteSerieFacInt
                If vinculo = 0 Then
                    AppGlobals.OpenFormByName(StringDecoder.GetString(-943674845), Empresa, detalle, TipoSerie, 0, comprobante, 0, _objectType, Nothing, Nothing, Nothing, AddressOf MoveSelectedRow, False, 0, 0, 0)
                Else
                    AppGlobals.OpenFormByName(StringDecoder.GetString(-943663568), Empresa, detalle, dcTipoObjeto.VentasContado, vinculo, 0, 0, _objectType, Nothing, Nothing, Nothing, AddressOf MoveSelectedRow, False, 0, 0, 0)
                End If
            Case dcTipoObjeto.ComprobanteSerieFacUsuario, dcTipoObjeto.ComprobanteSerieFacSinRelFiscal
                If vinculo > 0 Then
                    AppGlobals.OpenFormByName(StringDecoder.GetString(-943663568), Empresa, detalle, dcTipoObjeto.VentasContado, vinculo, comprobante, 0, _objectType, Nothing, Nothing, Nothing, AddressOf MoveSelectedRow, False, 0, 0, 0)
                Else
                    AppGlobals.OpenFormByName(StringDecoder.GetString(-943663528), Empresa, detalle, TipoSerie, 0, comprobante, 0, _objectType, Nothing, Nothing, Nothing, AddressOf MoveSelectedRow, False, 0, 0, 0)
                End If
            Case dcTipoObjeto.ComprobanteSerieNotaCreditoInt, dcTipoObjeto.ComprobanteSerieReciboHonorarios, _
                               dcTipoObjeto.ComprobanteSerieFacPublico
                ' Unlike the other branches, this one passes TipoObjetoPropietario as owner type
                ' and Guardado as a save callback.
                AppGlobals.OpenFormByName(StringDecoder.GetString(-943663528), Empresa, detalle, TipoSerie, 0, comprobante, 0, TipoObjetoPropietario, Nothing, Nothing, AddressOf Guardado, AddressOf MoveSelectedRow, False, 0, 0, 0)
            Case dcTipoObjeto.ComprobanteSerieDevoluciones
                AppGlobals.OpenFormByName(StringDecoder.GetString(-943663459), Empresa, detalle, TipoSerie, 0, comprobante, 0, _objectType, Nothing, Nothing, Nothing, AddressOf MoveSelectedRow, False, 0, 0, 0)
            Case dcTipoObjeto.ComprobanteSeriePagoRecibido
                If vinculo = 0 Then
                    AppGlobals.OpenFormByName(StringDecoder.GetString(-943664848), Empresa, detalle, TipoSerie, 0, comprobante, 0, _objectType, Nothing, Nothing, Nothing, AddressOf MoveSelectedRow, False, 0, 0, 0)
                Else
                    AppGlobals.OpenFormByName(StringDecoder.GetString(-943664790), Empresa, detalle, dcTipoObjeto.Cobro, vinculo, 0, 0, _objectType, Nothing, Nothing, Nothing, AddressOf MoveSelectedRow, False, 0, 0, 0)
                End If
            Case dcTipoObjeto.ComprobanteSerieNotaCredito, dcTipoObjeto.ComprobanteSerieFacAnticipo
                If vinculo > 0 Then
                    AppGlobals.OpenFormByName(StringDecoder.GetString(-943664790), Empresa, detalle, dcTipoObjeto.Cobro, vinculo, comprobante, 0, _objectType, Nothing, Nothing, Nothing, AddressOf MoveSelectedRow, False, 0, 0, 0)
                Else
                    ' An unlinked credit note or advance invoice opens with owner type Ninguno
                    ' instead of _objectType.
                    AppGlobals.OpenFormByName(StringDecoder.GetString(-943663528), Empresa, detalle, TipoSerie, 0, comprobante, 0, dcTipoObjeto.Ninguno, Nothing, Nothing, Nothing, AddressOf MoveSelectedRow, False, 0, 0, 0)
                End If
            Case dcTipoObjeto.ComprobanteSerieGastos
                AppGlobals.OpenFormByName(StringDecoder.GetString(-943664827), Empresa, detalle, TipoSerie, 0, comprobante, 0, _objectType, Nothing, Nothing, Nothing, AddressOf MoveSelectedRow, False, 0, 0, 0)
        End Select

    End Sub

    ''' <summary>
    ''' Navigation callback for opened forms: Cambio 1 moves up, 2 moves down, and any other value
    ''' reopens the current row. Cancel starts True so every early exit (no filter grid, no
    ''' selection, already at the first or last row) reports failure; it becomes False only after
    ''' the new row is shown. Example: selected index 0 with Cambio 1 gives -1, so it exits with
    ''' Cancel True.
    ''' </summary>
    Private Sub MoveSelectedRow(ByVal Cambio As Byte, ByRef Cancel As Boolean)
        Dim fila As Integer


        Cancel = True
        ' Only filter grids (Tag 1) are navigated; GetCurrentGrid(True) returns no grid for other
        ' tabs.
        If GetCurrentGrid(True) Is Nothing Then
            Exit Sub
        End If
        If GetCurrentGrid(True).SelectedRows.Count = 0 Then
            Exit Sub
        End If

        fila = GetCurrentGrid(True).SelectedRows(0).Index

        Select Case Cambio
            Case 1
                If fila - 1 < 0 Then
                    Exit Sub
                End If
                fila -= 1
            Case 2
                If fila + 1 > GetCurrentGrid(True).RowCount - 1 Then
                    Exit Sub
                End If
                fila += 1
        End Select
        ' The old row is deselected first so that SelectedRows(0) is the new row when
        ' ShowDocumentReport reads the ID.
        GetCurrentGrid(True).SelectedRows(0).Selected = False
        GetCurrentGrid(True).Rows(fila).Selected = True
        ShowDocumentReport(GetCurrentGrid(True))
        Cancel = False
    End Sub
    ''' <summary>
    ''' Takes the ID from a named column of the selected row and opens a summary form for it; 0
    ''' means nothing selected.
    ''' </summary>
    Private Sub PrintDocumentSummary(ByVal Filtro As DataGridView)
        Dim id As Long

        id = AppGlobals.Functions.ItemID(Filtro, StringDecoder.GetString(-943686942))
        If id = 0 Then
            Exit Sub
        End If
        AppGlobals.OpenFormByName(StringDecoder.GetString(-943669383), Empresa, id, _objectType, 0, 0, 0, dcTipoObjeto.Ninguno, Nothing, Nothing, Nothing, Nothing, False, 0, 0, 0)

    End Sub
    Private Sub RemoveFilterTabs(ByVal TodosLosReportes As Boolean)
        Dim Pos As Integer
        Dim MiFiltro As celTotalFiltro

        Pos = 1
        While Pos <= _filterTabs.Count
            MiFiltro = _filterTabs(Pos)
            If MiFiltro.Revisado = False Or TodosLosReportes = True Then
                ' Handlers are detached before Dispose so the form keeps no references to the
                ' discarded grid.
                RemoveHandler MiFiltro.Filtro.CellDoubleClick, AddressOf OnListingCellClick
                RemoveHandler MiFiltro.Filtro.KeyDown, AddressOf OnListingKeyDown
                MiFiltro.Dispose()
                Call _filterTabs.Remove(Pos)
                ' Collection.Remove shifts later items down one index, so Pos is stepped back to
                ' check the item that moved into this slot. Example: with 3 items, removing item 1
                ' sets Pos to 0, then 1, which now holds the former item 2.
                Pos -= 1
            End If
            Pos += 1
        End While
        ' A full sweep also empties the main grid's rows.
        If TodosLosReportes Then
            Call _filterTabs.Clear()
            GetDataGrid().Rows.Clear()
        End If
        AppGlobals.Functions.LimpiarMemoria()

    End Sub

    ''' <summary>
    ''' Returns the tab for a name, building its grid on first use; an empty name or header becomes
    ''' a system text.
    ''' </summary>
    Private Function GetOrCreateFilterTab(ByVal NombreFiltro As String, ByVal EncabezadoFiltro As String, ByVal Tipoobjeto As dcTipoObjeto) As celTotalFiltro
        Dim MiTotal As celTotalFiltro

        If NombreFiltro.Length = 0 Then
            NombreFiltro = AppGlobals.Variables.MostrarSistema(StringDecoder.GetString(-943710376), 40)
        End If

        If EncabezadoFiltro.Length = 0 Then
            EncabezadoFiltro = AppGlobals.Variables.MostrarSistema(StringDecoder.GetString(-943710376), 40)
        End If

        ' Spaces become underscores, so "Report A" and "Report_A" share one key and one tab.
        NombreFiltro = NombreFiltro.Replace(" "c, "_"c)

        If _filterTabs.Contains(NombreFiltro.Replace(" "c, "_"c)) = False Then
            MiTotal = New celTotalFiltro(GetReportTabs(), GetDataGrid(), NombreFiltro, EncabezadoFiltro, -1)
            With MiTotal
                ' The grid gets a fixed name while its columns are added and receives its real
                ' name later.
                .Filtro.Name = StringDecoder.GetString(-943585506)

                ' The columns always come in the same order; only the tax loop and the one column
                ' whose numeric argument depends on _objectType change the set.
                Call AppGlobals.AddGridColumn(Nombre, .Filtro, StringDecoder.GetString(-943691963), 4, 120, DataGridViewContentAlignment.NotSet, tvTipoCampo.Texto, 0, String.Empty)
                Call AppGlobals.AddGridColumn(Nombre, .Filtro, StringDecoder.GetString(-943706135), 2, 80, DataGridViewContentAlignment.NotSet, tvTipoCampo.Texto, 0, String.Empty)
                Call AppGlobals.AddGridColumn(Nombre, .Filtro, StringDecoder.GetString(-943576976), 15, 120, DataGridViewContentAlignment.NotSet, tvTipoCampo.Texto, 0, String.Empty)
                Call AppGlobals.AddGridColumn(Nombre, .Filtro, StringDecoder.GetString(-943692385), 17, 80, DataGridViewContentAlignment.NotSet, tvTipoCampo.Texto, 0, String.Empty)
                If _objectType = dcTipoObjeto.VentasContado Then
                    Call AppGlobals.AddGridColumn(Nombre, .Filtro, StringDecoder.GetString(-943692747), 3, 80, DataGridViewContentAlignment.NotSet, tvTipoCampo.Texto, 0, String.Empty)
                Else
                    Call AppGlobals.AddGridColumn(Nombre, .Filtro, StringDecoder.GetString(-943692747), 16, 80, DataGridViewContentAlignment.NotSet, tvTipoCampo.Texto, 0, String.Empty)
                End If
                Call AppGlobals.AddGridColumn(Nombre, .Filtro, StringDecoder.GetString(-943686942), 1, 200, DataGridViewContentAlignment.NotSet, tvTipoCampo.Texto, 0, String.Empty)
                Call AppGlobals.AddGridColumn(Nombre, .Filtro, StringDecoder.GetString(-943692518), 21, 100, DataGridViewContentAlignment.NotSet, tvTipoCampo.Texto, 0, String.Empty)

                Call AppGlobals.AddGridColumn(Nombre, .Filtro, StringDecoder.GetString(-943706139), 12, 90, DataGridViewContentAlignment.MiddleCenter, tvTipoCampo.Porcentual, 0, String.Empty)

                Call AppGlobals.AddGridColumn(Nombre, .Filtro, StringDecoder.GetString(-943702983), 5, 120, DataGridViewContentAlignment.NotSet, tvTipoCampo.Texto, 0, String.Empty)
                Call AppGlobals.AddGridColumn(Nombre, .Filtro, StringDecoder.GetString(-943563700), 14, 120, DataGridViewContentAlignment.NotSet, tvTipoCampo.Texto, 0, String.Empty)
                Call AppGlobals.AddGridColumn(Nombre, .Filtro, StringDecoder.GetString(-943715930), 18, 120, DataGridViewContentAlignment.NotSet, tvTipoCampo.Texto, 0, String.Empty)

                Call AppGlobals.AddGridColumn(Nombre, .Filtro, StringDecoder.GetString(-943702302), 6, 100, DataGridViewContentAlignment.MiddleRight, tvTipoCampo.Decimales, _datosEmpresa.DecimalImportesVenta, String.Empty)
                Call AppGlobals.AddGridColumn(Nombre, .Filtro, StringDecoder.GetString(-943681066), 7, 100, DataGridViewContentAlignment.MiddleRight, tvTipoCampo.Decimales, _datosEmpresa.DecimalImportesVenta, String.Empty)
                Call AppGlobals.AddGridColumn(Nombre, .Filtro, StringDecoder.GetString(-943706536), 8, 100, DataGridViewContentAlignment.MiddleRight, tvTipoCampo.Decimales, _datosEmpresa.DecimalImportesVenta, String.Empty)
                ' One column per tax, named with a fixed prefix and the tax Numero and headed with
                ' the tax name; AddTotalRows builds the same names.
                For Each cic As celImpuesto In _taxList
                    Call AppGlobals.AddGridColumn(Nombre, .Filtro, StringDecoder.GetString(-943707745) & cic.Numero, 0, 100, DataGridViewContentAlignment.MiddleRight, tvTipoCampo.Decimales, _datosEmpresa.DecimalImportesVenta, cic.Nombre)
                Next
                Call AppGlobals.AddGridColumn(Nombre, .Filtro, StringDecoder.GetString(-943706520), 11, 100, DataGridViewContentAlignment.MiddleRight, tvTipoCampo.Decimales, _datosEmpresa.DecimalImportesVenta, String.Empty)
                Call AppGlobals.AddGridColumn(Nombre, .Filtro, StringDecoder.GetString(-943710164), 19, 100, DataGridViewContentAlignment.MiddleRight, tvTipoCampo.Decimales, _datosEmpresa.DecimalImportesVenta, String.Empty)
                ' A Tag of -1 marks a column to hide; the series type picks which amount columns
                ' are marked, and the listed types in the empty case keep them all.
                Select Case Tipoobjeto
                    Case dcTipoObjeto.ComprobanteSerieFacInt
                        .Filtro.Columns(StringDecoder.GetString(-943626180)).Tag = -1
                        .Filtro.Columns(StringDecoder.GetString(-943705462)).Tag = -1
                    Case dcTipoObjeto.ComprobanteSerieDevoluciones, dcTipoObjeto.ComprobanteSerieGastos
                        .Filtro.Columns(StringDecoder.GetString(-943626180)).Tag = -1
                    Case dcTipoObjeto.ComprobanteSeriePagoRecibido, _
                         dcTipoObjeto.ComprobanteSerieGastos, dcTipoObjeto.ComprobanteSerieFacAnticipo, _
                         dcTipoObjeto.ComprobanteSerieNotaCredito, dcTipoObjeto.Ninguno
                    Case Else
                        .Filtro.Columns(StringDecoder.GetString(-943681066)).Tag = -1
                        .Filtro.Columns(StringDecoder.GetString(-943706536)).Tag = -1
                        .Filtro.Columns(StringDecoder.GetString(-943626180)).Tag = -1
                End Select

                ' Cobro reports hide three further columns whatever the series type.
                If _objectType = DrataLor.Estructuras.dcTipoObjeto.Cobro Then
                    .Filtro.Columns(StringDecoder.GetString(-943681066)).Tag = -1
                    .Filtro.Columns(StringDecoder.GetString(-943626180)).Tag = -1
                    .Filtro.Columns(StringDecoder.GetString(-943576976)).Tag = -1
                End If
                .Filtro.Name = NombreFiltro
                AddHandler .Filtro.CellDoubleClick, AddressOf OnListingCellClick
                AddHandler .Filtro.KeyDown, AddressOf OnListingKeyDown
                ' Marked columns are hidden before the user's choices are applied.
                For Each col As DataGridViewColumn In .Filtro.Columns
                    If CInt(col.Tag) = -1 Then col.Visible = False
                Next
                ' A checked item shows its column only if that column is not marked -1, so the
                ' series rules win over the user's choice.
                For Each lis As ListViewItem In _commandList.Lista.Items
                    .Filtro.Columns(CInt(lis.Tag)).Visible = lis.Checked And CInt(.Filtro.Columns(CInt(lis.Tag)).Tag) > -1
                Next
            End With
            _filterTabs.Add(MiTotal, NombreFiltro)
        Else
            MiTotal = _filterTabs(NombreFiltro)
        End If
        ' Set on both new and reused tabs so the next RemoveFilterTabs(False) keeps them.
        MiTotal.Revisado = True
        Return MiTotal

    End Function

    ''' <summary>
    ''' Returns the first control of the selected tab as a grid. With SoloFiltro True it returns it
    ''' only when its Tag is 1; an empty tab gives Nothing.
    ''' </summary>
    Private Function GetCurrentGrid(ByVal SoloFiltro As Boolean) As DataGridView
        Dim mic As Control

        If GetReportTabs().SelectedTab.Controls.Count = 0 Then
            Return Nothing
        End If
        mic = GetReportTabs().SelectedTab.Controls(0)
        If CByte(CType(mic, DataGridView).Tag) = 1 Or SoloFiltro = False Then
            Return mic
        End If

    End Function

    ''' <summary>
    ''' Des 1 suspends layout on the main grid and every filter grid; any other value resumes them,
    ''' so calls should come in pairs around bulk fills.
    ''' </summary>
    Private Sub SetFiltersLayoutSuspended(ByVal Des As Byte)
        Dim Total As celTotalFiltro

        If Des = 1 Then
            GetDataGrid().SuspendLayout()
        Else
            GetDataGrid().ResumeLayout()
        End If

        For Each Total In _filterTabs
            If Des = 1 Then
                Total.Filtro.SuspendLayout()
            Else
                Total.Filtro.ResumeLayout()
            End If
        Next

    End Sub

    ''' <summary>
    ''' Appends a sum line to the main grid and to each filter grid except the one with a fixed
    ''' name, then sums the amount columns into that new last row.
    ''' </summary>
    Private Sub AddTotalRows()
        Dim Tot As celTotalFiltro

        Call AppGlobals.Functions.AgregarLineaSuma(GetDataGrid(), StringDecoder.GetString(-943586371), _datosEmpresa.DecimalImportesVenta)
        ' Five fixed fields, then one per tax; with two taxes the array holds 7 names.
        Dim Campos As String() = {
         StringDecoder.GetString(-943702302), _
         StringDecoder.GetString(-943681066), _
         StringDecoder.GetString(-943706536), _
         StringDecoder.GetString(-943706520), _
         StringDecoder.GetString(-943710164)
       }
        For Each ccimp As celImpuesto In _taxList
            ' ReDim Preserve to the old length raises the upper bound by one, leaving a new last
            ' slot for the tax column name.
            ReDim Preserve Campos(Campos.Length)
            Campos(Campos.Length - 1) = StringDecoder.GetString(-943707745) & ccimp.Numero
        Next
        ' RowCount - 1 targets the sum line just appended.
        Call AppGlobals.Functions.ProcesarColumnaSuma(GetDataGrid(), Campos, GetDataGrid().RowCount - 1, StringDecoder.GetString(-943586371), 0, Nothing)

        For Each Tot In _filterTabs
            ' This filter tab gets no total row.
            If Tot.NombreFiltro = StringDecoder.GetString(-943586312) Then Continue For
            Call AppGlobals.Functions.AgregarLineaSuma(Tot.Filtro, StringDecoder.GetString(-943686942), _datosEmpresa.DecimalImportesVenta)

            Dim Campos2 As String() = {
     StringDecoder.GetString(-943702302), _
     StringDecoder.GetString(-943681066), _
     StringDecoder.GetString(-943706536), _
     StringDecoder.GetString(-943706520), _
     StringDecoder.GetString(-943710164)
   }
            For Each ccimp As celImpuesto In _taxList
                ReDim Preserve Campos2(Campos2.Length)
                Campos2(Campos2.Length - 1) = StringDecoder.GetString(-943707745) & ccimp.Numero
            Next
            Call AppGlobals.Functions.ProcesarColumnaSuma(Tot.Filtro, Campos2, Tot.Filtro.RowCount - 1, StringDecoder.GetString(-943706135), 0, Nothing)
        Next


    End Sub
    ''' <summary>
    ''' Prints or previews the given grid with a title built from the report name, the form text,
    ''' the date range and the tab caption; the grid must sit directly on a TabPage or the cast
    ''' fails.
    ''' </summary>
    Private Sub OpenReportPreview(ByVal Grid As DataGridView)
        Dim Campos As String() = {StringDecoder.GetString(-943686942), StringDecoder.GetString(-943576976)}
        Dim Titulo As String = _reportProfile.NombreReporte & StringDecoder.GetString(-943718069) & Text & StringDecoder.GetString(-943584916) & GetDateSelector().RangoFecha & StringDecoder.GetString(-943711179) & CType(Grid.Parent, TabPage).Text
        Using Vista As New GridPrinter(Grid, Titulo, Empresa, True, Campos, New String() {}, False)
            Call Vista.PrintOrPreview(AddressOf GeneralHabilitado, Me)
        End Using
    End Sub
    ''' <summary>
    ''' Removes the last main-grid row (the total line AddTotalRows appends) and resets each filter,
    ''' so it belongs before totals are added again.
    ''' </summary>
    Private Sub ResetFilterTotals()
        Dim Reporte As celTotalFiltro

        If GetDataGrid().RowCount > 0 Then
            GetDataGrid().RowCount -= 1
        End If
        For Each Reporte In _filterTabs
            Reporte.Reiniciar()
        Next
    End Sub

    Private Sub OnGridCellMouse(sender As Object, e As DataGridViewCellMouseEventArgs)

    End Sub

    ''' <summary>
    ''' Deshacer False updates the header panel, reloads the lists and loads rows only when a report
    ''' name is set. Deshacer True opens a form for VentasContado or Cobro with Propiedades negated
    ''' (12 becomes -12); other types do nothing.
    ''' </summary>
    Private Sub RefreshReportState(ByVal Deshacer As Boolean, ByVal Propiedades As Long)

        If Deshacer = False Then
            Call AppGlobals.SetPanelValue(ObtenerPanelCabecera().Controls(StringDecoder.GetString(-943674371)), StringDecoder.GetString(-943628425), _reportProfile.NombreReporte, 0)
            Call ReloadLists()
            If _reportProfile.NombreReporte <> String.Empty Then
                Call LoadInvoiceRows()
            End If
        Else
            Select Case _objectType
                Case dcTipoObjeto.VentasContado
                    Call AppGlobals.OpenFormByName(StringDecoder.GetString(-943547139), Empresa, 0 - Propiedades, _objectType, 0, 0, 0, dcTipoObjeto.Ninguno, Nothing, Nothing, Nothing, Nothing, False, 0, 0, 0)
                Case dcTipoObjeto.Cobro
                    Call AppGlobals.OpenFormByName(StringDecoder.GetString(-943546597), Empresa, 0 - Propiedades, _objectType, 0, 0, 0, dcTipoObjeto.Ninguno, Nothing, Nothing, Nothing, Nothing, False, 0, 0, 0)
            End Select
        End If

    End Sub

    ''' <summary>
    ''' Enables or disables one named toolbar button.
    ''' </summary>
    Private Sub SetToolStripEnabled(ByVal Activo As Boolean)
        Call AppGlobals.Functions.BotonEnabled(GetToolBar(), StringDecoder.GetString(-943586538), Activo)
    End Sub

    ''' <summary>
    ''' Returns both by reference; the grid is Nothing when the selected tab has no controls.
    ''' </summary>
    Private Sub GetGridAndToolStrip(ByRef Grilla As DataGridView, ByRef Barra As ToolStrip)
        Grilla = GetCurrentGrid(False)
        Barra = GetToolBar()
    End Sub

  ''' <summary>
  ''' On tab change: focuses the grid, clears the search box and shows every row, then scrolls so
  ''' the selected row is in view.
  ''' </summary>
  Private Sub OnTabSelectedReset(sender As Object, e As EventArgs) Handles ReportTabs.SelectedIndexChanged
    Call AppGlobals.Functions.DarFoco(GetReportTabs().SelectedTab.Controls.Item(0), False)
    GetSearchBox().Borrar(String.Empty)
    GetSearchBox().MostrarTodo(GetCurrentGrid(False))
    With GetCurrentGrid(False)
      ' Setting None and then Both makes the grid recompute its scrollbars.
      .ScrollBars = ScrollBars.None
      .ScrollBars = ScrollBars.Both
    End With

    With GetCurrentGrid(False)
      Dim Pos As Integer
      If .SelectedRows.Count > 0 Then
        ' FirstDisplayedCell needs a visible cell, so the first visible cell of the selected row
        ' is used.
        For Pos = 0 To .ColumnCount - 1
          If .SelectedRows(0).Cells(Pos).Visible = True Then
            .FirstDisplayedCell = .SelectedRows(0).Cells(Pos)
            Exit For
          End If
        Next
      End If
    End With
  End Sub

End Class
