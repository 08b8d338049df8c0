' Builds a combined preview of report filter tabs, keeps the toolbar and window title in line with
' the chosen object type, and controls closing and the CFD download window. The radio click
' handler reads a dcTipoObjeto from the sender's Tag, sets three toolbar buttons and sets the
' title. BuildTotalsGrid copies every tab in _filterTabs except the billing tab into the billing
' tab's grid, then adds a sum line and sum columns, with one extra column per tax in _taxList.
' Progress starts before the copy and ends after the sums, so the per-row Avanzar calls fall
' between the two.
Imports DrataLor.Estructuras
Imports DrataLor

Partial Public Class frm_rFacturacion
    Inherits frmDatos


#Region "   PROPIEDADES"
    
#End Region


#Region "   METODOS"

    Private Sub OnTypeRadioClick(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim selectedType As dcTipoObjeto = CType(sender, Windows.Forms.RadioButton).Tag
        ' Quote and commission settlement types enable the three buttons, and the listed receipt
        ' and note types disable them. Any other type leaves the buttons as they were.
        If selectedType = dcTipoObjeto.CotizacionCliente Or selectedType = dcTipoObjeto.CotizacionProveedor Or selectedType = dcTipoObjeto.LiquidacionComision Or selectedType = dcTipoObjeto.LiquidacionComisionProveedor Then
            GetCommandBar().BotonHabilitado(StringTable.GetString(-943622084), True)
            GetCommandBar().BotonHabilitado(StringTable.GetString(-943667858), True)
            GetCommandBar().BotonHabilitado(StringTable.GetString(-943578991), True)
        ElseIf selectedType = dcTipoObjeto.CAJAMATERIALSALIDA Or selectedType = dcTipoObjeto.RECIBODEENTRADAALMACEN Or selectedType = dcTipoObjeto.RECIBODESALIDAALMACEN Or selectedType = dcTipoObjeto.RECIBODEDEVOLUCIONPROVEEDOR Or selectedType = dcTipoObjeto.RECIBODEDEVOLUCIONCLIENTE Or selectedType = dcTipoObjeto.NOTACREDITO Or selectedType = dcTipoObjeto.NOTACARGO Then
            GetCommandBar().BotonHabilitado(StringTable.GetString(-943622084), False)
            GetCommandBar().BotonHabilitado(StringTable.GetString(-943667858), False)
            GetCommandBar().BotonHabilitado(StringTable.GetString(-943578991), False)
        End If
        ' A zero Tag takes the title from _objectType: FACTURA uses variant 1 and REMISION variant
        ' 2, and any other type keeps the current title. A non-zero Tag uses the radio's own text
        ' as the title.
        If CLng(CType(sender, Windows.Forms.Control).Tag) = 0 Then
            Select Case _objectType
                Case dcTipoObjeto.FACTURA
                    Text = AppGlobals.Languages.MensajePantallaReferencia(Nombre, StringTable.GetString(-943661079), 1, String.Empty)
                Case dcTipoObjeto.REMISION
                    Text = AppGlobals.Languages.MensajePantallaReferencia(Nombre, StringTable.GetString(-943661079), 2, String.Empty)
            End Select
        Else
            Text = CType(sender, Windows.Forms.Control).Text
        End If
    End Sub

    ''' <summary>
    ''' Habilita la casilla
    ''' </summary>
    Private Sub SetColumnVisibility(ByVal list As ocxListaComando, ByVal columnIndex As Long, ByVal visible As Boolean, _
                    ByVal caption As String)
        ' Only the list with this specific name is affected. The same column index is applied to
        ' the Filtro grid of every filter tab, and tabs whose column already matches are skipped.
        If list.Name = StringTable.GetString(-943586388) Then
            For Each filterTab As celTotalFiltro In _filterTabs
                With filterTab.Filtro.Columns.Item(CInt(columnIndex))
                    If .Visible = visible Then Continue For
                    .Visible = visible
                End With
            Next
        End If

    End Sub

    Private Sub ApplyDefaultState()
        Me.HideFilterPanels(False)
    End Sub

    Private Sub BuildTotalsGrid(ByVal objectType As dcTipoObjeto)
        Dim totalRows As Integer = 0

        ' Adds RowCount - 1 for each non-billing tab, so tabs with 5 and 3 rows give 6. The total
        ' sizes the progress bar and is also passed to ProcesarColumnaSuma.
        For Each filterTab As celTotalFiltro In _filterTabs
            If filterTab.NombreFiltro = StringTable.GetString(-943586312) Then Continue For
            totalRows += filterTab.Filtro.RowCount - 1
        Next

        Dim statusImage As Image = AppGlobals.Functions.IconosEstado.Images(StringTable.GetString(-943584922))    'Imagen para los elementos sin afectacion
        Dim headerStyle As DataGridViewCellStyle = New DataGridViewCellStyle

        'Inicializaciones generales
        Dim boldStyle As New DataGridViewCellStyle
        With headerStyle
            .Font = New Font(Me.GetDataGrid().ColumnHeadersDefaultCellStyle.Font, FontStyle.Bold)
            .BackColor = AppGlobals.ColorPalette.FondoPrincipal
            .ForeColor = AppGlobals.ColorPalette.TextoPrincipal
            .SelectionBackColor = AppGlobals.ColorPalette.FondoPrincipal
            .SelectionForeColor = AppGlobals.ColorPalette.TextoPrincipal
        End With
        With boldStyle
            .Font = New Font(Me.GetDataGrid().ColumnHeadersDefaultCellStyle.Font, FontStyle.Bold)
        End With

        AppGlobals.Functions.IniciarProgreso(1, True, totalRows, Me.FindForm)

        'Buscar el filtro de facturar
        Dim billingTab As celTotalFiltro
        ' Starts at -1 so the first increment points at row 0.
        Dim rowIndex As Integer = -1
        ' The billing tab is the copy target, and the loop below skips it so its rows are never
        ' copied into itself.
        billingTab = GetOrCreateFilterTab(StringTable.GetString(-943586312), AppGlobals.Variables.MostrarSistema(StringTable.GetString(-943710376), 54), objectType)

        'Copiar filtros a vista previa
        For Each filterTab As celTotalFiltro In _filterTabs
            If filterTab.NombreFiltro <> StringTable.GetString(-943586312) Then

                rowIndex += 1
                ' Grows the grid by one header row, which holds this tab's caption in bold.
                billingTab.Filtro.RowCount = rowIndex + 1
                billingTab.Filtro.Rows(rowIndex).DefaultCellStyle = headerStyle

                With billingTab.Filtro.Rows.Item(rowIndex).Cells
                    .Item(StringTable.GetString(-943673070)).Value = filterTab.Tab.Text

                    For i = 0 To filterTab.Filtro.ColumnCount - 1
                        .Item(i).Style = headerStyle
                    Next
                End With

                'Redimencionar y duplicar las lineas
                With billingTab.Filtro
                    ' Reserves one slot per source row. For example, a header at row 0 and 3
                    ' source rows take RowCount from 1 to 4, the copies fill rows 1 to 3, and the
                    ' blank line then makes RowCount 5.
                    .RowCount += filterTab.Filtro.RowCount
                End With

                For Each sourceRow As DataGridViewRow In filterTab.Filtro.Rows
                    AppGlobals.Functions.Avanzar()
                    rowIndex += 1
                    With billingTab.Filtro.Rows(rowIndex)
                        .Tag = sourceRow.Tag
                        For j = 0 To sourceRow.Cells.Count - 1
                            .Cells(j).Value = sourceRow.Cells(j).Value
                            .Cells(j).Tag = sourceRow.Cells(j).Tag
                        Next

                        ' Only the last row of each source tab brings its cell styles across;
                        ' earlier copied rows keep the grid defaults.
                        If sourceRow.Index = filterTab.Filtro.RowCount - 1 Then
                            For j = 0 To sourceRow.Cells.Count - 1
                                .Cells(j).Style = sourceRow.Cells(j).Style
                            Next
                        End If
                    End With
                Next

                'Finalizar con una línea vacia
                rowIndex += 1
                billingTab.Filtro.RowCount = rowIndex + 1
                With billingTab.Filtro.Rows(rowIndex).Cells
                End With
            End If
        Next

        ' Appends a sum line using the company's sales decimal places, after all copied blocks
        ' have been added.
        AppGlobals.Functions.AgregarLineaSuma(billingTab.Filtro, StringTable.GetString(-943686942), _datosEmpresa.DecimalImportesVenta, headerStyle)

        Dim col() As String
        col = New String() {StringTable.GetString(-943702302), StringTable.GetString(-943681066), StringTable.GetString(-943706536), StringTable.GetString(-943706520)}

        ' ReDim Preserve grows the array by one for each tax and adds a prefix plus the tax
        ' number, so two taxes turn the four base names into six. ProcesarColumnaSuma then works
        ' on these columns at the grid's last row index.
        For Each tax As celImpuesto In _taxList
            ReDim Preserve col(col.Length)
            col(col.Length - 1) = StringTable.GetString(-943707745) & tax.Numero
        Next

        AppGlobals.Functions.ProcesarColumnaSuma(billingTab.Filtro, col, billingTab.Filtro.RowCount - 1, StringTable.GetString(-943706135), totalRows, Nothing)

        AppGlobals.Functions.TerminarProgreso()

    End Sub

    ''' <summary>
    ''' Stores the selected customer index in the report profile each time the customer code control
    ''' reports a change.
    ''' </summary>
    Private Sub SaveClientIndex(ByVal sender As Object, ByVal accionTeclado As Boolean) Handles CustomerCode.Modificado
        _reportProfile.GuardarValor(StringTable.GetString(-943586348), Me.GetCustomerCode().IndiceCliente)
    End Sub


#End Region

    Protected Overrides Sub frmDatos_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs)
        ' Closing is cancelled when ConfirmarReporte returns False. Otherwise a report with an
        ' empty NombreReporte is saved first, and then the base closing logic runs.
        If Not _reportProfile.ConfirmarReporte Then
            e.Cancel = True
        Else
            If _reportProfile.NombreReporte.Length = 0 Then _reportProfile.GuardarReporte()
            MyBase.frmDatos_FormClosing(sender, e)
        End If
    End Sub

    Private Sub ShowCfdDownload()
        ' Nothing opens when there is no current grid.
        If Me.GetCurrentGrid(True) Is Nothing Then Exit Sub

        Using downloadForm As New frm_rDescargarCFD
            downloadForm.Cargar(Me.GetCurrentGrid(False), 0)
            AppGlobals.Functions.CentrarForma(Me, downloadForm)
            downloadForm.ShowInTaskbar = False
            ' The download window is modeless and owned by this form, and GeneralHabilitado(False)
            ' blocks this form in the meantime. The loop pumps messages with DoEvents and sleeps
            ' PollIntervalMs between checks until Abierto turns false. Using disposes the window
            ' once the form is enabled again.
            downloadForm.Show(Me)
            GeneralHabilitado(False)
            While downloadForm.Abierto
                Windows.Forms.Application.DoEvents()
                System.Threading.Thread.Sleep(AppGlobals.PollIntervalMs)

            End While
            GeneralHabilitado(True)
        End Using
    End Sub

End Class
