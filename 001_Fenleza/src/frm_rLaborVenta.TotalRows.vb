' Builds a combined totals grid for the sales labour report and handles the form's tool window,
' profile saving and closing. FillTotalRows goes through each per-client filter in clientes except
' the summary filter. For each one it appends a bold header row with the tab caption, a copy of
' that filter's rows and a blank separator row. It then adds a sum line and sums a fixed set of
' columns while a progress bar runs. The other handlers keep the report profile and a command
' button in step with the form.
Imports DrataLor.Estructuras

Partial Public Class frm_rLaborVenta
    Inherits frmDatos

    Private clientes As Collection

    Private Sub FillTotalRows()
        ' Progress total: each non-summary filter adds its row count minus one, so grids of 5 and
        ' 3 rows give 4 + 2 = 6.
        Dim avanzar As Integer = 0
        For Each totalFiltro As celTotalFiltro In clientes
            If totalFiltro.NombreFiltro = StringTable.GetString(-943586312) Then Continue For
            avanzar += totalFiltro.Filtro.RowCount - 1
        Next

        Dim Imagen As Image = AppGlobals.Functions.IconosEstado.Images(StringTable.GetString(-943584922))
        Dim estiloNormal As New DataGridViewCellStyle
        Dim estilo1 As New DataGridViewCellStyle

        With estilo1
            .Font = New Font(GetDataGridView().ColumnHeadersDefaultCellStyle.Font, FontStyle.Bold)
            .BackColor = AppGlobals.ColorPalette.FondoPrincipal
            .ForeColor = AppGlobals.ColorPalette.TextoPrincipal
            .SelectionBackColor = AppGlobals.ColorPalette.FondoPrincipal
            .SelectionForeColor = AppGlobals.ColorPalette.TextoPrincipal
        End With

        With estiloNormal
            .Font = New Font(GetDataGridView().ColumnHeadersDefaultCellStyle.Font, FontStyle.Bold)
        End With

        AppGlobals.Functions.IniciarProgreso(1, True, avanzar, FindForm)

        ' The summary filter is fetched by name, or created if missing, and collects every copied
        ' row.
        Dim totalPorCliente As celTotalFiltro = GetOrCreateFilter(StringTable.GetString(-943586312), AppGlobals.Variables.MostrarSistema(StringTable.GetString(-943710376), 54))
        ' The index starts at -1 so the first increment lands on row 0, and RowCount = renglon + 1
        ' grows the grid just enough to hold that row.
        Dim renglon As Integer = -1

        For Each totalFiltro As celTotalFiltro In clientes
            If totalFiltro.NombreFiltro <> StringTable.GetString(-943586312) Then
                renglon += 1
                totalPorCliente.Filtro.RowCount = renglon + 1

                ' Hacemos el cambio de estilo para los encabezados.
                totalPorCliente.Filtro.Rows(renglon).DefaultCellStyle = estilo1

                ' Hacemos el limpiado ...
                With totalPorCliente.Filtro.Rows(renglon).Cells
                    ' The header row is cleared across the source grid's column count, so the
                    ' summary grid needs at least that many columns.
                    For c As Integer = 0 To totalFiltro.Filtro.ColumnCount - 1
                        .Item(c).Style = estilo1
                        .Item(c).Value = String.Empty
                    Next
                    .Item(StringTable.GetString(-943673070)).Value = totalFiltro.Tab.Text
                End With

                ' The grid grows by the whole source block at once so the inner loop can index
                ' rows that already exist.
                totalPorCliente.Filtro.RowCount += totalFiltro.Filtro.RowCount

                For Each renglonClientes As DataGridViewRow In totalFiltro.Filtro.Rows

                    AppGlobals.Functions.Avanzar()

                    renglon += 1

                    With totalPorCliente.Filtro.Rows(renglon)
                        .Tag = renglonClientes.Tag
                        For c As Integer = 0 To renglonClientes.Cells.Count - 1
                            .Cells(c).Value = renglonClientes.Cells(c).Value
                            .Cells(c).Tag = renglonClientes.Cells(c).Tag
                        Next
                        ' Only the source grid's last row brings its own cell styles across;
                        ' earlier rows keep the summary grid's styles.
                        If renglonClientes.Index = totalFiltro.Filtro.RowCount - 1 Then
                            For c As Integer = 0 To renglonClientes.Cells.Count - 1
                                .Cells(c).Style = renglonClientes.Cells(c).Style
                            Next
                        End If
                    End With
                Next
                ' Adds a blank separator row. For a client with 5 rows, the header is row 0, the
                ' data is rows 1–5, the blank is row 6 and the next header is row 7.
                renglon += 1
                totalPorCliente.Filtro.RowCount = renglon + 1
                With totalPorCliente.Filtro.Rows(renglon).Cells

                End With
            End If
        Next

        ' The appended sum line is rounded to the company's decimal places for sales amounts.
        AppGlobals.Functions.AgregarLineaSuma(totalPorCliente.Filtro, StringTable.GetString(-943686942), _datosEmpresa.DecimalImportesVenta, estilo1)

        Dim columnasSumar() As String = New String() {StringTable.GetString(-943643323), StringTable.GetString(-943540242), StringTable.GetString(-943621083), StringTable.GetString(-943540686), _
                                                     StringTable.GetString(-943540672), StringTable.GetString(-943586359), StringTable.GetString(-943540711), StringTable.GetString(-943641534)}

        ' RowCount - 1 points at the sum line just added, which receives the column totals.
        AppGlobals.Functions.ProcesarColumnaSuma(totalPorCliente.Filtro, columnasSumar, totalPorCliente.Filtro.RowCount - 1, StringTable.GetString(-943692747), avanzar, Nothing)

        ' Closes the progress bar opened before the copy loop.
        AppGlobals.Functions.TerminarProgreso()
    End Sub

    Private Sub OpenToolsForm(ByVal grid As DataGridView)
        ' An open tools window is reused: its listing is replaced and it is restored and brought
        ' forward instead of creating another.
        If Not _toolsForm Is Nothing AndAlso Not _toolsForm.IsDisposed Then
            _toolsForm.Listado(StringTable.GetString(-943686942)) = grid
            _toolsForm.WindowState = FormWindowState.Normal
            _toolsForm.Activate()
            _toolsForm.Show()
            Exit Sub
        End If

        _toolsForm = New frm_clHerramientas

        With _toolsForm
            .Cargar(0, Empresa, 0, 0, 0, 0, dcTipoObjeto.dcGrid, Nothing)
            .Listado(StringTable.GetString(-943686942)) = grid
            .Show()
        End With
    End Sub


    ''' <summary>
    ''' Stores the current client index in the report profile on every change of the customer code.
    ''' </summary>
    Private Sub SaveClientIndex(ByVal sender As Object, ByVal valor As Boolean) Handles CustomerCode.Modificado
        _reportProfile.GuardarValor(StringTable.GetString(-943586348), GetCustomerCode().IndiceCliente)
    End Sub

    Protected Overrides Sub frmDatos_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs)
        ' Closing is cancelled when the report confirmation returns false.
        If Not _reportProfile.ConfirmarReporte() Then
            e.Cancel = True 'Preguntamos si desea guardarse por si desea cancelar.
            Exit Sub
        End If

        ' The profile is saved here only when the report has no name yet.
        If _reportProfile.NombreReporte.Length = 0 Then
            _reportProfile.GuardarReporte()
        End If

        MyBase.frmDatos_FormClosing(sender, e)
    End Sub

    Private Sub UpdateButtonEnabled(ByVal sender As Object, ByVal e As System.EventArgs)
        ' The command button is enabled exactly when the checkbox is unchecked; sender must be a
        ' CheckBox or the cast throws.
        GetCommands02().BotonHabilitado(StringTable.GetString(-943587173), Not CType(sender, CheckBox).Checked)
    End Sub

End Class
