' Custom-report behaviour of the sales detail form, all sharing the form's _reportProfile,
' FilterTotals and grid/toolbar accessors. A report-line action either puts the report name back
' in the header panel and rebuilds the detail, or opens a related form for the current object
' type. The sales searcher is kept bound to the grid of whichever tab is selected. BuildTotalRows
' merges every per-tab total grid into one combined table with title, separator and sum rows. On
' closing, the report is confirmed first and saved when it has no name.
Option Explicit On 
Option Strict On
Option Compare Binary

Imports System.Collections.ObjectModel
Imports System.Data.SqlClient

Imports DrataLor
Imports DrataLor.Estructuras
Imports DrataLor.EstructurasVentas
Imports QRCode

Imports objContenidos
Imports objFichas

Imports GrupoAplicaciones

Partial Public Class frm_rDetalleVentas
	Inherits frmDatos

#Region "Atributos: Reporte personalizado."

#End Region

#Region "Reporte personalizado."

  ''' <summary>
  ''' When vCancelar is False, the report name goes back into the header panel and commands are
  ''' refreshed before the detail is rebuilt; when True, a form is opened only for Cliente or
  ''' Recepción, and other object types do nothing.
  ''' </summary>
  Private Sub ApplyReportAction(vCancelar As Boolean, vLineaPadre As Long)

    If Not vCancelar Then
      'Cancela la línea del reporte -> Restaura el reporte.
      AppGlobals.SetPanelValue(Me.ObtenerPanelCabecera().Controls(StringTable.GetString(-943674371)), StringTable.GetString(-943628425), _reportProfile.NombreReporte, 0)
      Call RefreshCommands()

      ' An empty report name only refreshes the header and commands, without rebuilding the
      ' detail.
      If _reportProfile.NombreReporte <> String.Empty Then
        Call BuildSalesDetail()
      End If

    Else
      'Aceptó la línea del reporte.
      Select Case Me._objectType
        Case dcTipoObjeto.Cliente
          AppGlobals.OpenFormByName(dgrCamposTablasELDETOR.Personas_Clientes_Ocultos.ToString, Me.Empresa, -vLineaPadre, CInt(Me._objectType), 0, 0, 0, dcTipoObjeto.Ninguno, Nothing, Nothing, Nothing, Nothing, False, 0, 0, 0)
        Case dcTipoObjeto.Recepción
          AppGlobals.OpenFormByName(dgrCamposTablasELDETOR.Personas_Recepciones_Traslados_Filtros.ToString, Me.Empresa, -vLineaPadre, CInt(Me._objectType), 0, 0, 0, dcTipoObjeto.Ninguno, Nothing, Nothing, Nothing, Nothing, False, 0, 0, 0)
      End Select
    End If

  End Sub

  Private Sub SetToolbarButtonEnabled(vActivar As Boolean)
    AppGlobals.Functions.BotonEnabled(Me.GetBarraHerramientas(), dcNombreBotonesEstado.RestaurarReporte.ToString, vActivar)
  End Sub

  ''' <summary>
  ''' Answers the searcher's Buscar event through ByRef arguments, so each search runs on the grid
  ''' of the tab selected at that moment.
  ''' </summary>
  Private Sub ResolveGridAndToolbar(ByRef rCaptura As DataGridView, ByRef rBarraMenús As ToolStrip) Handles BuscadorVentas.Buscar
    rCaptura = Me.GetSelectedGrid(False)
    rBarraMenús = Me.GetBarraHerramientas()
  End Sub

  Private Sub RefreshGridView(sender As Object, e As EventArgs) Handles TabsDetalle.Click

    Call AppGlobals.Functions.DarFoco(Me.GetTabsDetalle().SelectedTab.Controls(0), False)

    ' Clearing the search text and showing every row keeps a filter from one tab from hiding rows
    ' in another.
    Call Me.GetBuscadorVentas().Borrar(String.Empty)
    Call Me.GetBuscadorVentas().MostrarTodo(Me.GetSelectedGrid(False))

    With Me.GetSelectedGrid(False)
      ' Assigning None and then Both resets the grid's scroll bars after switching tabs.
      .ScrollBars = ScrollBars.None
      .ScrollBars = ScrollBars.Both
    End With

    Dim vCaptura As DataGridView
    Dim vIndice As Integer

    vCaptura = Me.GetSelectedGrid(False)

    If vCaptura.SelectedRows.Count > 0 Then
      ' FirstDisplayedCell accepts only a visible cell, so the loop scrolls to the first visible
      ' cell of the first selected row.
      For vIndice = 0 To vCaptura.ColumnCount - 1
        If vCaptura.SelectedRows(0).Cells(vIndice).Visible Then
          vCaptura.FirstDisplayedCell = vCaptura.SelectedRows(0).Cells(vIndice)
          Exit For
        End If
      Next
    End If

  End Sub

  ''' <summary>
  ''' Builds the TotalSeleccionado table by appending, for each other total grid, a title row, a
  ''' copy of all its rows and a blank separator, then a sum row.
  ''' </summary>
  Private Sub BuildTotalRows()

    Dim vFilaTotales As Integer

    For Each vLinea As celTotalFiltro In Me.FilterTotals
      If vLinea.NombreFiltro = ano.TotalSeleccionado.ToString Then
        Continue For
      End If

      ' Each grid's last row is its totals row, so grids of 5 and 3 rows give a progress maximum
      ' of 4 + 2 = 6.
      vFilaTotales = vFilaTotales + (vLinea.Filtro.RowCount - 1)
    Next

    Dim vImgTotales As Image = AppGlobals.Functions.IconosEstado.Images(dcEstado.Agotado.ToString)
    Dim vEstiloTitulo As New DataGridViewCellStyle
    With vEstiloTitulo
      .Font = New Font(Me.GetGridVentas().ColumnHeadersDefaultCellStyle.Font, Drawing.FontStyle.Bold)
      .BackColor = AppGlobals.ColorPalette.FondoPrincipal
      .ForeColor = AppGlobals.ColorPalette.TextoPrincipal

      ' Selection colours match the normal ones, so a selected title row looks unchanged.
      .SelectionBackColor = AppGlobals.ColorPalette.FondoPrincipal
      .SelectionForeColor = AppGlobals.ColorPalette.TextoPrincipal
    End With

    Dim vEstiloTitulo2 As New DataGridViewCellStyle
    With vEstiloTitulo2
      .Font = New Font(Me.GetGridVentas().ColumnHeadersDefaultCellStyle.Font, Drawing.FontStyle.Bold)
    End With

    AppGlobals.Functions.IniciarProgreso(1, True, vFilaTotales, Me.FindForm)

    Dim vTablaGrupos As celTotalFiltro = Me.CreateTotalFilter(ano.TotalSeleccionado.ToString, AppGlobals.Variables.MostrarSistema(dcProcesoSistema.DatosTotales.ToString, 54))

    Dim vFilaGlobal As Integer = -1
    For Each rTotal As celTotalFiltro In Me.FilterTotals
      If rTotal.NombreFiltro = ano.TotalSeleccionado.ToString Then
        Continue For
      End If

      vFilaGlobal = vFilaGlobal + 1
      vTablaGrupos.Filtro.RowCount = vFilaGlobal + 1

      vTablaGrupos.Filtro.Rows(vFilaGlobal).DefaultCellStyle = vEstiloTitulo
      With vTablaGrupos.Filtro.Rows(vFilaGlobal).Cells
        ' Uses the source grid's column count, so the combined table needs at least as many
        ' columns as each source grid.
        For vIndice1 As Integer = 0 To rTotal.Filtro.ColumnCount - 1
          .Item(vIndice1).Style = vEstiloTitulo
          .Item(vIndice1).Value = String.Empty
        Next

        .Item(cNombreColumna).Value = rTotal.Tab.Text
      End With

      With vTablaGrupos.Filtro

        ' Trace: a 3-row grid puts its title at row 0; RowCount becomes 1 + 3 = 4, the copies fill
        ' rows 1 to 3, and the separator is row 4.
        .RowCount = .RowCount + rTotal.Filtro.RowCount

        For Each rLinea As DataGridViewRow In rTotal.Filtro.Rows
          AppGlobals.Functions.Avanzar()

          vFilaGlobal = vFilaGlobal + 1
          With vTablaGrupos.Filtro.Rows(vFilaGlobal)
            .Tag = rLinea.Tag 'LineaReporte

            For vIndice1 As Integer = 0 To rLinea.Cells.Count - 1
              .Cells(vIndice1).Value = rLinea.Cells(vIndice1).Value
              .Cells(vIndice1).Tag = rLinea.Cells(vIndice1).Tag
            Next

            ' Only the source's last row, its totals row, also keeps its cell styles.
            If rLinea.Index = rTotal.Filtro.RowCount - 1 Then
              'Copiar estilo de la fila de totales de cada captura a la fila de totales general:
              For vIndice1 As Integer = 0 To rLinea.Cells.Count - 1
                .Cells(vIndice1).Style = rLinea.Cells(vIndice1).Style
              Next
            End If
          End With
        Next
      End With

      vFilaGlobal = vFilaGlobal + 1
      vTablaGrupos.Filtro.RowCount = vFilaGlobal + 1

      With vTablaGrupos.Filtro.Rows(vFilaGlobal).Cells
      End With
    Next

    ' The sum row is added after all groups, so it is the last row passed below.
    Call AppGlobals.Functions.AgregarLineaSuma(vTablaGrupos.Filtro, serVentas.CantidadCalculada.ToString, _datosEmpresa.DecimalImportesVenta, vEstiloTitulo)

    Dim vImpuestos() As String = {serVentas.Ventas.OtrosImpuestosTrasladadosObjetoMaterialCartera.ToString, serVentas.Ventas.IEPSObjetoMaterialCartera.ToString, serVentas.Ventas.ISRObjetoMaterialCartera.ToString, serVentas.Ventas.ISRRetenidoObjetoMaterialCartera.ToString, serVentas.Ventas.IVAObjetoMaterialCartera.ToString, serVentas.Ventas.IVARetenidoObjetoMaterialCartera.ToString, serVentas.Ventas.PrecioVentaObjetoMaterialCartera.ToString}
    For Each vImpuestoKey As celImpuesto In Me._taxes
      ' Each tax grows the array by one; tax number 2 adds the name ParidadObjetoMaterialCartera2
      ' after the seven fixed columns.
      ReDim Preserve vImpuestos(vImpuestos.Length)
      vImpuestos(vImpuestos.Length - 1) = serVentas.Ventas.ParidadObjetoMaterialCartera.ToString + CStr(vImpuestoKey.Numero)
    Next

    Call AppGlobals.Functions.ProcesarColumnaSuma(vTablaGrupos.Filtro, vImpuestos, vTablaGrupos.Filtro.RowCount - 1, bdfSubtotales.PrecioVentaObjetoMaterialCartera.ToString, vFilaTotales, Nothing)

    ' Closes the progress started before the merge loop.
    Call AppGlobals.Functions.TerminarProgreso()

  End Sub

  ''' <summary>
  ''' Runs on every change in the client selector and stores the card's current client index under
  ''' the AñoReporte key.
  ''' </summary>
  Private Sub SaveClientIndex(sender As Object, vTextoEditado As Boolean) Handles SelectorCliente.Modificado
    'Guarda el último valor introducido por el usuario.
    Me._reportProfile.GuardarValor(damFiltrosSQLServer.AñoReporte.ToString, Me.GetFichaCliente().IndiceCliente)
  End Sub

  Protected Overrides Sub frmDatos_FormClosing(sender As Object, e As FormClosingEventArgs)
    ' If the profile does not confirm the report, closing is cancelled and the base handler is
    ' skipped.
    If Not Me._reportProfile.ConfirmarReporte() Then
      e.Cancel = True
      Exit Sub
    End If

    ' A report without a name is saved before the base closing logic runs.
    If Me._reportProfile.NombreReporte.Length = 0 Then
      Call Me._reportProfile.GuardarReporte()
    End If

    MyBase.frmDatos_FormClosing(sender, e)
  End Sub

#End Region

End Class
