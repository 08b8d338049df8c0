' Builds and manages a work-order report form. Column visibility changes are mirrored into each
' per-tab filter grid held in _filterTotals. Choosing a report either reloads the lists or opens a
' record form. The grids of all tabs can be consolidated into one total grid with a heading per
' tab, copied rows, hour-formatted time columns and a final sum line. The client choice is stored
' in _reportProfile, which is also asked to confirm before the form closes. A nested helper merges
' time spans per numeric key into the earliest start and the latest end.
Imports DrataLor
Imports DrataLor.Estructuras

Partial Public Class frm_rOrdenesTrabajo
    Inherits frmDatos

#Region "Declaraciones"

#End Region

#Region "Métodos"

    ''' <summary>
    ''' Acts only when the list's name matches one specific value. For each filter grid, the column
    ''' at the given index is changed only if its visibility differs, and CInt throws
    ''' OverflowException for an index outside Integer range.
    ''' </summary>
    Private Sub SetColumnVisibility(ByVal lista As ocxListaComando, ByVal indiceColumna As Long, ByVal mostrar As Boolean, ByVal clave As String)

        Select Case lista.Name

            Case StringTable.GetString(-943586388)
                For Each totalFiltro As celTotalFiltro In _filterTotals
                    With totalFiltro.Filtro.Columns(CInt(indiceColumna))
                        If .Visible <> mostrar Then

                            .Visible = mostrar
                            ' The paired column, looked up by name, follows only when a change
                            ' actually happens, so a column that already matches leaves its
                            ' partner untouched.
                            If .Name = StringTable.GetString(-943578082) Then
                                totalFiltro.Filtro.Columns(StringTable.GetString(-943578080)).Visible = mostrar
                            End If

                        End If

                    End With

                Next totalFiltro

        End Select

    End Sub

    ''' <summary>
    ''' When abrirFicha is False, the header panel shows the profile's report name, the lists
    ''' refresh, and the report loads only if a name is set. When True, a form opens for the company
    ''' with the index negated, so 42 is passed as -42.
    ''' </summary>
    Private Sub ProcessReportRequest(ByVal abrirFicha As Boolean, ByVal indice As Long)

        If Not abrirFicha Then
            AppGlobals.SetPanelValue(ObtenerPanelCabecera().Controls(StringTable.GetString(-943674371)), StringTable.GetString(-943628425), _reportProfile.NombreReporte, 0)
            RefreshLists()

            If _reportProfile.NombreReporte <> String.Empty Then
                LoadWorkOrderReport()
            End If

        Else
            AppGlobals.OpenFormByName(StringTable.GetString(-943546296), Empresa, -indice, 0, 0, 0, 0, Nothing, Nothing, Nothing, Nothing, Nothing, False, 0, 0, 0)
        End If

    End Sub

    Private Sub SetButtonsEnabled(ByVal habilitado As Boolean)
        AppGlobals.Functions.BotonEnabled(GetToolStrip(), StringTable.GetString(-943586538), habilitado)
    End Sub

    ''' <summary>
    ''' Answers the search control through ByRef arguments, so each search runs on the grid of the
    ''' current tab and its toolbar.
    ''' </summary>
    Private Sub RefreshGridAndToolbar(ByRef grid As DataGridView, ByRef barra As ToolStrip) Handles OcxBuscar1.Buscar

        grid = GetSelectedGrid(False)
        barra = GetToolStrip()
    End Sub

    ''' <summary>
    ''' On a tab click, focus moves to the first control of the selected tab, the search text is
    ''' cleared and every row of that grid is shown again.
    ''' </summary>
    Private Sub ResetGridView(ByVal sender As Object, ByVal e As EventArgs) Handles TabControl1.Click

        AppGlobals.Functions.DarFoco(GetTabHost().SelectedTab.Controls(0), False)
        GetSearchBox().Borrar(String.Empty)
        GetSearchBox().MostrarTodo(GetSelectedGrid(False))

        With GetSelectedGrid(False)
            ' Setting None and then Both makes the grid rebuild its scrollbars for the newly shown
            ' tab.
            .ScrollBars = ScrollBars.None
            .ScrollBars = ScrollBars.Both
        End With

        With GetSelectedGrid(False)
            If .SelectedRows.Count > 0 Then

                ' Scrolls to the first selected row through its first visible cell, because
                ' FirstDisplayedCell cannot be set to a hidden cell.
                For indiceCelda As Integer = 0 To .ColumnCount - 1
                    If .SelectedRows(0).Cells(indiceCelda).Visible Then
                        .FirstDisplayedCell = .SelectedRows(0).Cells(indiceCelda)
                        Exit For
                    End If

                Next indiceCelda


            End If

        End With

    End Sub
    '
    '    ******************************************************************************************************************************************************************************************************************************************************************************************************************************
    '    ***************************************************************************************************--CONSOLIDACIÓN--**************************************************************************************************************************************************************************************
    '    ******************************************************************************************************************************************************************************************************************************************************************************************************************************
    '                
    Private Sub BuildTotalRows(ByVal tipo As Byte)

        ' Counts the rows of every filter except the total filter, minus one per grid, for the
        ' progress maximum and the sum step. For example, grids of 5 and 3 rows give 4 + 2 = 6.
        Dim totalFilas As Integer = 0

        For Each total As celTotalFiltro In _filterTotals

            If total.NombreFiltro <> StringTable.GetString(-943586312) Then
                totalFilas += (total.Filtro.RowCount - 1)
            End If

        Next total

        Dim indiceColumna As Integer
        Dim imgOk As Image = AppGlobals.Functions.IconosEstado.Images(StringTable.GetString(-943584922))
        Dim estGrupo As New DataGridViewCellStyle

        With estGrupo

            .Font = New Font(GetGrid().ColumnHeadersDefaultCellStyle.Font, FontStyle.Bold)
            .BackColor = AppGlobals.ColorPalette.FondoPrincipal
            .ForeColor = AppGlobals.ColorPalette.TextoPrincipal
            .SelectionBackColor = AppGlobals.ColorPalette.FondoPrincipal
            .SelectionForeColor = AppGlobals.ColorPalette.TextoPrincipal

        End With

        With New DataGridViewCellStyle

            .Font = New Font(GetGrid().ColumnHeadersDefaultCellStyle.Font, FontStyle.Bold)

        End With

        AppGlobals.Functions.IniciarProgreso(1, True, totalFilas, Me.FindForm())

        ' The total filter is skipped in both loops, so it never copies its own rows into itself.
        Dim filtroTotal As celTotalFiltro = GetOrCreateFilter(StringTable.GetString(-943586312), AppGlobals.Variables.MostrarSistema(StringTable.GetString(-943710376), 54), tipo, False)

        ' Holds the last written row of the total grid. Starting at -1 puts the first heading row
        ' at index 0.
        Dim indiceFila As Integer = -1

        Dim filaNueva, filaOriginal As DataGridViewRow

        For Each total As celTotalFiltro In _filterTotals

            With total

                If .NombreFiltro <> StringTable.GetString(-943586312) Then

                    indiceFila += 1

                    ' Adds one heading row holding the tab text and the icon, and styles as many
                    ' cells as the source grid has columns.
                    filtroTotal.Filtro.RowCount = indiceFila + 1
                    filtroTotal.Filtro.Rows(indiceFila).DefaultCellStyle = estGrupo

                    With filtroTotal.Filtro.Rows(indiceFila).Cells

                        .Item(StringTable.GetString(-943673070)).Value = total.Tab.Text
                        .Item(StringTable.GetString(-943686966)).Value = imgOk

                        For indiceColumna = 0 To total.Filtro.ColumnCount - 1
                            .Item(indiceColumna).Style = estGrupo

                        Next indiceColumna

                    End With

                    With filtroTotal.Filtro

                        ' Reserves space for all source rows at once before they are filled by
                        ' advancing indiceFila. With a heading at row 0 and a 3-row source,
                        ' RowCount goes from 1 to 4 and rows 1 to 3 are filled.
                        .RowCount += total.Filtro.RowCount

                        For Each filaOriginal In total.Filtro.Rows

                            AppGlobals.Functions.Avanzar()

                            indiceFila += 1

                            filaNueva = filtroTotal.Filtro.Rows(indiceFila)

                            ' Values and tags are copied by column position, so the source grid
                            ' and the total grid must share column order.
                            filaNueva.Tag = filaOriginal.Tag

                            For indx3 As Integer = 0 To filaOriginal.Cells.Count - 1

                                filaNueva.Cells(indx3).Value = filaOriginal.Cells(indx3).Value
                                filaNueva.Cells(indx3).Tag = filaOriginal.Cells(indx3).Tag

                            Next indx3

                            ' Only the source grid's last row gets its cell styles copied and its
                            ' time columns turned from a Long count into hour text. If one
                            ' conversion fails, the Catch leaves that column and the remaining
                            ' ones unconverted.
                            If filaOriginal.Index = (total.Filtro.RowCount - 1) Then

                                For indx4 As Integer = 0 To filaOriginal.Cells.Count - 1
                                    filaNueva.Cells(indx4).Style = filaOriginal.Cells(indx4).Style
                                Next indx4

                                With filaNueva
                                    Try

                                        .Cells(StringTable.GetString(-943531424)).Value = AppGlobals.Functions.MostrarTiempo(CLng(.Cells(StringTable.GetString(-943531424)).Value), grTipoTiempo.Horas)
                                        .Cells(StringTable.GetString(-943531394)).Value = AppGlobals.Functions.MostrarTiempo(CLng(.Cells(StringTable.GetString(-943531394)).Value), grTipoTiempo.Horas)
                                        .Cells(StringTable.GetString(-943631112)).Value = AppGlobals.Functions.MostrarTiempo(CLng(.Cells(StringTable.GetString(-943631112)).Value), grTipoTiempo.Horas)
                                        .Cells(StringTable.GetString(-943631170)).Value = AppGlobals.Functions.MostrarTiempo(CLng(.Cells(StringTable.GetString(-943631170)).Value), grTipoTiempo.Horas)
                                        .Cells(StringTable.GetString(-943531271)).Value = AppGlobals.Functions.MostrarTiempo(CLng(.Cells(StringTable.GetString(-943531271)).Value), grTipoTiempo.Horas)
                                        .Cells(StringTable.GetString(-943583506)).Value = AppGlobals.Functions.MostrarTiempo(CLng(.Cells(StringTable.GetString(-943583506)).Value), grTipoTiempo.Horas)
                                        .Cells(StringTable.GetString(-943561507)).Value = AppGlobals.Functions.MostrarTiempo(CLng(.Cells(StringTable.GetString(-943561507)).Value), grTipoTiempo.Horas)
                                    Catch
                                    End Try

                                End With

                            End If

                        Next filaOriginal

                        ' After each tab's rows, one more row holding only the icon is added.
                        ' Example: heading at 0, rows 1 to 3, trailer at 4, and the next heading
                        ' at 5.
                        indiceFila += 1

                        .RowCount = indiceFila + 1

                        With .Rows(indiceFila).Cells

                            .Item(StringTable.GetString(-943686966)).Value = imgOk

                        End With

                    End With

                End If

            End With

        Next total

        ' Runs once after all tabs are copied, appending the sum line with the company's
        ' sales-amount decimals and the bold group style.
        AppGlobals.Functions.AgregarLineaSuma(filtroTotal.Filtro, StringTable.GetString(-943686942), _datosEmpresa.DecimalImportesVenta, estGrupo)

        Dim cols As String() = {StringTable.GetString(-943546161), StringTable.GetString(-943546208), StringTable.GetString(-943642138), StringTable.GetString(-943642124), StringTable.GetString(-943546134), StringTable.GetString(-943586359), StringTable.GetString(-943558027)}

        For Each valor As celValores In _cellValues

            ' ReDim Preserve grows the array by one slot while keeping the seven fixed names. The
            ' new last slot then gets a prefix followed by the value's index, one per entry in
            ' _cellValues.
            ReDim Preserve cols(cols.Length)

            cols(cols.Length - 1) = StringTable.GetString(-943545591) & valor.Indice

        Next valor

        ' Sums the listed columns into the grid's last row, which is the sum line just appended.
        AppGlobals.Functions.ProcesarColumnaSuma(filtroTotal.Filtro, cols, filtroTotal.Filtro.RowCount - 1, StringTable.GetString(-943693669), totalFilas, Nothing)

        AppGlobals.Functions.TerminarProgreso()

    End Sub

    Private Sub SaveClientIndex(ByVal sender As Object, ByVal valor As Boolean) Handles OcxCodigoCliente1.Modificado
        ' Runs whenever the client code changes, storing the editor's current client index in the
        ' report profile.
        _reportProfile.GuardarValor(StringTable.GetString(-943586348), Me.GetClientCodeEditor().IndiceCliente)

    End Sub

#End Region

#Region "Destruccion"

    ''' <summary>
    ''' Closing is cancelled when the profile's confirmation returns False. Otherwise an unnamed
    ''' report is saved first, and only then does the base closing logic run.
    ''' </summary>
    Protected Overrides Sub frmDatos_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs)

        If Not _reportProfile.ConfirmarReporte() Then

            e.Cancel = True

        Else

            If _reportProfile.NombreReporte.Length = 0 Then
                _reportProfile.GuardarReporte()
            End If
            MyBase.frmDatos_FormClosing(sender, e)
        End If

    End Sub

#End Region

#Region "Clases auxiliares"

    ''' <summary>
    ''' Keeps one TimeSpanEntry per index in a Collection keyed by the index as text. Repeated calls
    ''' for the same index widen that entry rather than adding a new one.
    ''' </summary>
    Private NotInheritable Class OrderLineTimes : Implements IDisposable

#Region "Constructor y Destructor"

        Friend _entries As New Collection
        Private _disposed As Boolean = False

#End Region

#Region "Métodos"

        Friend Sub RecordTimeSpan(ByVal indice As Long, ByVal inicio As Date, ByVal fin As Date, ByVal incluido As Boolean)

            Dim entrada As TimeSpanEntry

            ' CStr makes the key textual, so the same numeric index always finds the same entry.
            If Not _entries.Contains(CStr(indice)) Then

                entrada = New TimeSpanEntry
                _entries.Add(entrada, CStr(indice))

            Else

                entrada = _entries.Item(CStr(indice))

            End If

            ' The start only moves earlier, while the end only moves later. Example:
            ' spans 08:00–10:00 then 09:00–09:30 leave 08:00–10:00.
            If entrada.StartTime = Date.MinValue OrElse inicio < entrada.StartTime Then
                entrada.StartTime = inicio
            End If

            ' EndTime starts at Date.MinValue, so the first end recorded replaces it unless that
            ' end is MinValue too.
            If entrada.EndTime < fin Then
                entrada.EndTime = fin
            End If

            ' Overwritten on every call, so the most recently recorded span decides whether the
            ' entry is included.
            entrada.Included = incluido

        End Sub

        ''' <summary>
        ''' _disposed lets the collection be cleared and released only once, so a second Dispose
        ''' changes nothing.
        ''' </summary>
        Protected Sub Dispose(ByVal disposing As Boolean)
            If Not Me._disposed Then
                If Not (Me._entries Is Nothing) Then
                    Me._entries.Clear()
                    Me._entries = Nothing
                End If
            End If
            Me._disposed = True
        End Sub

        Public Sub Dispose() Implements System.IDisposable.Dispose
            Me.Dispose(True)
            System.GC.SuppressFinalize(Me)
        End Sub

#End Region

    End Class

    Private NotInheritable Class TimeSpanEntry

#Region "Declaraciones públicas"

        ''' <summary>
        ''' Date.MinValue marks a start or end that has not been recorded yet. Included starts True
        ''' until RecordTimeSpan sets it.
        ''' </summary>
        Friend StartTime As Date = Date.MinValue
        Friend EndTime As Date = Date.MinValue
        Friend Included As Boolean = True

#End Region

    End Class

#End Region

End Class
