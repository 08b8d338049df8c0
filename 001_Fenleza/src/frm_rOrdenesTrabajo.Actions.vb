Imports DrataLor
Imports DrataLor.Estructuras
Partial Public Class frm_rOrdenesTrabajo
    Inherits frmDatos
    Private Sub LoadWorkOrders(ByVal Tipo As Byte, ByVal Filtro As String, ByRef Colecta As Collection)
        If Tipo = 0 Then
            Using drs As DataTable = AppGlobals.Connection.Consultar(StringTable.GetString(-943536818) & 1 &
                                   StringTable.GetString(-943537104) & 204 & StringTable.GetString(-943717017) & 210 &
                                   StringTable.GetString(-943717017) & 214 & StringTable.GetString(-943537082) & 1 &
                                   StringTable.GetString(-943536983) & 204 & StringTable.GetString(-943717017) & 210 &
                                   StringTable.GetString(-943717017) & 214 & StringTable.GetString(-943536961) & 1 &
                                   StringTable.GetString(-943536370) & 204 & StringTable.GetString(-943717017) & 210 &
                                   StringTable.GetString(-943717017) & 214 & StringTable.GetString(-943536364) & 202 &
                                   StringTable.GetString(-943536323) & Filtro & StringTable.GetString(-943549632) & 1, True)
                Dim Reg As DataRow
                Dim tiempos As OrderLineTimes
                For Each Reg In drs.Rows
                    If Not Colecta.Contains(Reg(StringTable.GetString(-943699129))) Then
                        tiempos = New OrderLineTimes
                        Colecta.Add(tiempos, Reg(StringTable.GetString(-943699129)))
                    Else
                        tiempos = Colecta.Item(CStr(Reg(StringTable.GetString(-943699129))))
                    End If
                    If Not Reg.IsNull(StringTable.GetString(-943561274)) AndAlso CInt(Reg(StringTable.GetString(-943561274))) = 214 Then
                        tiempos.RecordTimeSpan(CLng(Reg(StringTable.GetString(-943717056))), CDate(Reg(StringTable.GetString(-943717819))), CDate(Reg(StringTable.GetString(-943561221))), False)
                    ElseIf Not Reg.IsNull(StringTable.GetString(-943561709)) AndAlso CInt(Reg(StringTable.GetString(-943561709))) = 214 Then
                        tiempos.RecordTimeSpan(CLng(Reg(StringTable.GetString(-943717056))), CDate(Reg(StringTable.GetString(-943717819))), CDate(Reg(StringTable.GetString(-943561676))), False)
                    Else
                        tiempos.RecordTimeSpan(CLng(Reg(StringTable.GetString(-943717056))), CDate(Reg(StringTable.GetString(-943717819))), Date.MinValue, True)
                    End If
                    tiempos = Nothing
                Next
            End Using
        Else
            Using drs As DataTable = AppGlobals.Connection.Consultar(StringTable.GetString(-943536320) & 1 &
                                   StringTable.GetString(-943537104) & 204 & StringTable.GetString(-943717017) & 210 &
                                   StringTable.GetString(-943717017) & 214 & StringTable.GetString(-943537082) & 1 &
                                   StringTable.GetString(-943536983) & 204 & StringTable.GetString(-943717017) & 210 &
                                   StringTable.GetString(-943717017) & 214 & StringTable.GetString(-943536961) & 1 &
                                   StringTable.GetString(-943536370) & 204 & StringTable.GetString(-943717017) & 210 &
                                   StringTable.GetString(-943717017) & 214 & StringTable.GetString(-943536590) & Filtro &
                                   StringTable.GetString(-943709555) & 202 & StringTable.GetString(-943549632) & 1, True)
                Dim Reg As DataRow
                Dim tiempos As OrderLineTimes
                For Each Reg In drs.Rows
                    If Not Colecta.Contains(Reg(StringTable.GetString(-943536550))) Then
                        tiempos = New OrderLineTimes
                        Colecta.Add(tiempos, Reg(StringTable.GetString(-943536550)))
                    Else
                        tiempos = Colecta.Item(CStr(Reg(StringTable.GetString(-943536550))))
                    End If
                    If Not Reg.IsNull(StringTable.GetString(-943561274)) AndAlso CInt(Reg(StringTable.GetString(-943561274))) = 214 Then
                        tiempos.RecordTimeSpan(CLng(Reg(StringTable.GetString(-943717056))), CDate(Reg(StringTable.GetString(-943717819))), CDate(Reg(StringTable.GetString(-943561221))), False)
                    ElseIf Not Reg.IsNull(StringTable.GetString(-943561709)) AndAlso CInt(Reg(StringTable.GetString(-943561709))) = 214 Then
                        tiempos.RecordTimeSpan(CLng(Reg(StringTable.GetString(-943717056))), CDate(Reg(StringTable.GetString(-943717819))), CDate(Reg(StringTable.GetString(-943561676))), False)
                    Else
                        tiempos.RecordTimeSpan(CLng(Reg(StringTable.GetString(-943717056))), CDate(Reg(StringTable.GetString(-943717819))), Date.MinValue, True)
                    End If
                    tiempos = Nothing
                Next
            End Using
        End If
    End Sub
    Private Sub OpenItemDetails(ByVal dgvX As DataGridView)
        Dim LngID As Long = AppGlobals.Functions.ItemID(dgvX)
        If LngID = 0 Then Exit Sub
        AppGlobals.OpenFormByName(StringTable.GetString(-943663506), Empresa, LngID, 0, 0, 0, 0, Nothing, Nothing, Nothing, Nothing, AddressOf MoveRowSelection, False, 0, 0, 0)
    End Sub
    Private Sub OpenSelectedRecord(ByVal dgvX As DataGridView)
        If dgvX.SelectedRows.Count = 0 Then Exit Sub
        Dim LngID As Long = AppGlobals.Functions.ItemID(dgvX, StringTable.GetString(-943578082))
        If LngID = 0 Then Exit Sub
        AppGlobals.OpenFormByName(StringTable.GetString(-943717178), Empresa, LngID, 0, 0, 0, 0, Nothing, Nothing, Nothing, Nothing, Nothing, False, 0, 0, 0)
    End Sub
    Private Sub OpenRelatedRecord(ByVal dgvX As DataGridView)
        If dgvX.SelectedRows.Count = 0 Then Exit Sub
        Dim LngID As Long = AppGlobals.Functions.ItemID(dgvX, StringTable.GetString(-943692287))
        If LngID = 0 Then Exit Sub
        AppGlobals.OpenFormByName(StringTable.GetString(-943669760), Empresa, LngID, 0, 0, 0, 0, Nothing, Nothing, Nothing, Nothing, Nothing, False, 0, 0, 0)
    End Sub
    Private Sub MoveRowSelection(ByVal Direccion As Byte, ByRef Cancelar As Boolean)
        Cancelar = True
        If GetSelectedGrid(True) Is Nothing Then Exit Sub
        If GetSelectedGrid(True).SelectedRows.Count = 0 Then Exit Sub
        Dim Z As Integer = GetSelectedGrid(True).SelectedRows(0).Index
        Select Case Direccion
            Case 1
                If Z - 1 < 0 Then Exit Sub
                Z = Z - 1
            Case 2
                If Z + 1 > GetSelectedGrid(True).RowCount - 1 Then Exit Sub
                Z = Z + 1
        End Select
        GetSelectedGrid(True).SelectedRows(0).Selected = False
        GetSelectedGrid(True).Rows(Z).Selected = True
        OpenItemDetails(GetSelectedGrid(True))
        Cancelar = False
    End Sub
    Private Sub OpenStatusRecord(ByVal dgvX As DataGridView)
        Dim LngID As Long = AppGlobals.Functions.ItemID(dgvX, StringTable.GetString(-943686942))
        If LngID = 0 Then Exit Sub
        AppGlobals.OpenFormByName(StringTable.GetString(-943669383), Empresa, LngID, 2, 0, 0, 0, Nothing, Nothing, Nothing, Nothing, Nothing, False, 0, 0, 0)
    End Sub
    Private Sub ClearFilterTotals(ByVal Todos As Boolean)
        Dim B As Integer = 1
        Do While B <= _filterTotals.Count
            Dim D As celTotalFiltro = _filterTotals.Item(B)
            If Not D.Revisado Or Todos Then
                RemoveHandler D.Filtro.CellDoubleClick, AddressOf OnGridCellClick
                RemoveHandler D.Filtro.KeyDown, AddressOf OnReturnKeyPressed
                D.Dispose()
                _filterTotals.Remove(B)
                B = B - 1
            End If
            B = B + 1
        Loop
        If Todos Then
            _filterTotals.Clear()
            GetGrid().Rows.Clear()
        End If
        AppGlobals.Functions.LimpiarMemoria()
    End Sub
End Class
