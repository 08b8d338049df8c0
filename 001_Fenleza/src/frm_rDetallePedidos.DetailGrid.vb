' Merges every filter tab except the Venta tab into one Venta tab, and persists report settings as
' the form is used and closed. FillDetailGrid first sizes a progress bar from the source tabs. It
' then copies each tab's rows under a bold caption row into the Venta grid, leaving a blank row
' after each block. Finally it appends a sum line and totals the quantity, price and per-tax
' amount columns. Closing the form is cancelled when the report profile does not confirm.
Imports DrataLor


Partial Public Class frm_rDetallePedidos
    Inherits frmDatos


    Private Sub FillDetailGrid()

        ' Progress total is the sum of each source tab's RowCount minus one, skipping the Venta
        ' tab.
        Dim dfTotal As Integer = 0
        For Each cif As DrataLor.Estructuras.celTotalFiltro In _filterTotals
            If cif.NombreFiltro = KT.Venta Then Continue For
            dfTotal = dfTotal + cif.Filtro.RowCount - 1
        Next

        Dim icEstado As Image = AppGlobals.Functions.IconosEstado.Images("doc_okK.gif")

        Dim rTotal As New DataGridViewCellStyle

        With rTotal
            .Font = New Font(GetGridOrders().ColumnHeadersDefaultCellStyle.Font, FontStyle.Bold)
            .BackColor = AppGlobals.ColorPalette.FondoPrincipal
            .ForeColor = AppGlobals.ColorPalette.TextoPrincipal
            .SelectionBackColor = AppGlobals.ColorPalette.FondoPrincipal
            .SelectionForeColor = AppGlobals.ColorPalette.TextoPrincipal
        End With

        With New DataGridViewCellStyle
            .Font = New Font(GetGridOrders().ColumnHeadersDefaultCellStyle.Font, FontStyle.Bold)
        End With

        AppGlobals.Functions.IniciarProgreso(1, True, dfTotal, Me.FindForm)

        ' Target tab whose grid receives all copied rows; later loops write only to
        ' lTotalFiltro.Filtro.
        Dim lTotalFiltro As DrataLor.Estructuras.celTotalFiltro = AddFilterTab(KT.Venta, AppGlobals.Variables.MostrarSistema(_K_320_Filtros_Contenidos_y_Totales, 54))

        Dim iFila As Integer = -1
        Dim iRowc As DataGridViewRow
        For Each totalFiltro As DrataLor.Estructuras.celTotalFiltro In _filterTotals
            If totalFiltro.NombreFiltro = KT.Venta Then Continue For

            iFila += 1

            ' Adds the caption row for this tab. For tabs of 3 and 2 rows, captions land at 0 and
            ' 5, data at 1–3 and 6–7, blanks at 4 and 8, giving RowCount 9.
            lTotalFiltro.Filtro.RowCount = iFila + 1

            lTotalFiltro.Filtro.Rows(iFila).DefaultCellStyle = rTotal

            With lTotalFiltro.Filtro.Rows(iFila).Cells
                For c As Integer = 0 To totalFiltro.Filtro.ColumnCount - 1
                    .Item(c).Style = rTotal
                    .Item(c).Value = String.Empty
                Next
                .Item(KT.fCR_Caption).Value = totalFiltro.Tab.Text
            End With

            ' Rows are allocated in one step before copying, so Rows(iFila) below always exists.
            lTotalFiltro.Filtro.RowCount += totalFiltro.Filtro.RowCount
            For Each row As DataGridViewRow In totalFiltro.Filtro.Rows
                AppGlobals.Functions.Avanzar()
                iFila += 1
                iRowc = lTotalFiltro.Filtro.Rows(iFila)
                iRowc.Tag = row.Tag
                For c As Integer = 0 To row.Cells.Count - 1
                    iRowc.Cells(c).Value = row.Cells(c).Value
                    iRowc.Cells(c).Tag = row.Cells(c).Tag
                Next
                ' Only the source tab's final row keeps its own cell styles; other copied rows
                ' keep the grid defaults.
                If row.Index = totalFiltro.Filtro.RowCount - 1 Then
                    For c As Integer = 0 To row.Cells.Count - 1
                        iRowc.Cells(c).Style = row.Cells(c).Style
                    Next
                End If
            Next

            ' Appends an empty separator row after each tab's block.
            iFila += 1
            lTotalFiltro.Filtro.RowCount = iFila + 1


            Dim celdasTotal As DataGridViewCellCollection = lTotalFiltro.Filtro.Rows(iFila).Cells

        Next


        AppGlobals.Functions.AgregarLineaSuma(lTotalFiltro.Filtro, "1", _datosEmpresa.DecimalImportesVenta, rTotal)
        Dim campos() As String = {KT.IIM_Campo_Cantidad_Venta, KT.IIM_Campo_Precio_Detalle_Neto, KT.IIM_Campo_Precio_Costo, KT.IIM_Campo_Precio_Detalle_Real}
        For Each imp As DrataLor.Estructuras.celImpuesto In TaxItems
            ' Grows the array by one slot per tax item, so each "IMPORTE_" & Numero column is
            ' summed with the four fixed fields.
            ReDim Preserve campos(campos.Length)
            campos(campos.Length - 1) = "IMPORTE_" & CStr(imp.Numero)
        Next
        AppGlobals.Functions.ProcesarColumnaSuma(lTotalFiltro.Filtro, campos, lTotalFiltro.Filtro.RowCount - 1, "1", dfTotal, Nothing)

        AppGlobals.Functions.TerminarProgreso()

    End Sub


    Private Sub SaveClientIndex(ByVal sender As Object, ByVal accionTeclado As Boolean) Handles CustomerCodeControl.Modificado
        _reportProfile.GuardarValor(_N_indice_de_cliente, Me.GetClientSelector().IndiceCliente)

    End Sub

    Protected Overrides Sub frmDatos_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs)
        ' Returning without the base handler keeps the form open.
        If Not _reportProfile.ConfirmarReporte() Then
            e.Cancel = True
            Return
        End If

        ' A report with an empty name is saved before the base closing logic runs.
        If _reportProfile.NombreReporte.Length = 0 Then
            _reportProfile.GuardarReporte()
        End If
        MyBase.frmDatos_FormClosing(sender, e)
    End Sub


End Class
