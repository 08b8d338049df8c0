' Routes the sales detail form's input to its actions: toolbar buttons, grid cell clicks, and the
' Enter and Escape keys. Those actions build the listing, open records, copy or preview a grid,
' manage commissions, and open or save a report profile. Most actions work on the grid returned by
' GetSelectedGrid and do nothing when it returns Nothing. Floating filter panels in the buttons
' panel are placed by the command bar that raised them and are hidden as a group. BorrarPrincipal
' detaches the report profile's handlers before disposing it, disposes the filters and command
' lists, then passes teardown to the base class.
Imports DrataLor.Estructuras

Partial Public Class frm_rDetalleVentas
    Inherits frmDatos
    '
    Protected Overrides Sub BotonClick(ByVal mNombre As String, ByVal IndiceContenido As Long)
        '
        If Me.IsDisposed Then
            ' This check runs before the base handler, so a click that arrives after teardown
            ' never reaches the filters or the profile that BorrarPrincipal sets to Nothing.
            Return
        End If
        '
        MyBase.BotonClick(mNombre, IndiceContenido)
        '
        Select Case mNombre
            Case (StringTable.GetString(-943648226))
                Me.BuildSalesDetail()
                '
            Case (StringTable.GetString(-943563326))
                ' Opening a detail or a related record passes True to GetSelectedGrid, while
                ' copying and previewing pass False.
                If Me.GetSelectedGrid(True) IsNot Nothing Then
                    Me.OpenDetail(Me.GetSelectedGrid(True))
                End If
                '
            Case (StringTable.GetString(-943663910))
                If Me.GetSelectedGrid(True) IsNot Nothing Then
                    Me.OpenRelatedRecord(Me.GetSelectedGrid(True))
                End If
                '
            Case (StringTable.GetString(-943617441))
                If Me.GetSelectedGrid(False) IsNot Nothing Then
                    ' The three copy commands differ only in the two Boolean flags given to
                    ' CopiarListado: (True, True), (False, False) and (False, True).
                    AppGlobals.Functions.CopiarListado(Me.GetSelectedGrid(False), True, True)
                End If
                '
            Case (StringTable.GetString(-943617426))
                If Me.GetSelectedGrid(False) IsNot Nothing Then
                    AppGlobals.Functions.CopiarListado(Me.GetSelectedGrid(False), False, False)
                End If
                '
            Case (StringTable.GetString(-943617411))
                If Me.GetSelectedGrid(False) IsNot Nothing Then
                    AppGlobals.Functions.CopiarListado(Me.GetSelectedGrid(False), False, True)
                End If
                '
            Case (StringTable.GetString(-943657894))
                If Me.GetSelectedGrid(False) IsNot Nothing Then
                    Me.ShowReportPreview(Me.GetSelectedGrid(False))
                End If
                '
            Case (StringTable.GetString(-943587137))
                ' Returns the detail tabs to their first page, index 0, so at least one tab page
                ' must exist.
                Me.GetTabsDetalle().SelectedTab = Me.GetTabsDetalle().TabPages(0)
                '
            Case (StringTable.GetString(-943563763))
                If Me.GetSelectedGrid(True) IsNot Nothing Then
                    Me.ShowCommissionForm(Me.GetSelectedGrid(False))
                End If
                '
            Case (StringTable.GetString(-943563755))
                If Me.GetSelectedGrid(True) IsNot Nothing Then
                    Me.ShowModifyCommissionForm(Me.GetSelectedGrid(False))
                End If
                '
            Case (StringTable.GetString(-943587085))
                ' The report profile commands need no grid; opening and Save As receive the form
                ' itself, while a plain save takes no argument.
                Me._reportProfile.AbrirReporte(Me)
                '
            Case (StringTable.GetString(-943586538))
                Me._reportProfile.GuardarReporte()
                '
            Case (StringTable.GetString(-943586499))
                Me._reportProfile.GuardarComo(Me, True)
                '
        End Select
        '
    End Sub
    '
    Private Sub OnResultCellClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs)
        '01. Validamos
        If e.RowIndex < 0 Then
            ' Header clicks report RowIndex -1, so they are ignored here.
            Exit Sub
        End If
        '
        '02. Objetivos

        Select Case DirectCast(sender, DataGridView).Columns(e.ColumnIndex).Name
            ' Clicks on these two named columns view the selected record; any other column is
            ' handled according to the grid's Tag.
            Case (StringTable.GetString(-943692287)), (StringTable.GetString(-943692250))
                Call Me.ViewSelectedRecord(Me.GetSelectedGrid(False))
            Case Else
                ' A Tag of 1 means the grid's rows open a detail; a Tag of Nothing converts to 0
                ' and takes the Else branch.
                If CByte(Me.GetSelectedGrid(False).Tag) = 1 Then

                    Call Me.OpenDetail(Me.GetSelectedGrid(False))

                Else

                    ' In the Else branch the clicked row's Tag holds a filter key, and an empty
                    ' key leaves the current tab unchanged.
                    Dim tmpFiltroRow As Object = CStr(Me.GetGridVentas().Rows(e.RowIndex).Tag)
                    If tmpFiltroRow IsNot Nothing Then
                        Dim tmpFiltro As String = CStr(tmpFiltroRow)
                        If tmpFiltro.Length = 0 Then
                            Exit Sub
                        End If
                        ' The key is looked up in FilterTotals, and the Tab of the celTotalFiltro
                        ' found there is selected, so the row jumps to that filter's totals page.
                        Me.GetTabsDetalle().SelectedTab = CType(Me.FilterTotals(tmpFiltro), celTotalFiltro).Tab
                    End If

                End If

        End Select

    End Sub
    '
    Private Sub OnKeyDownReturn(ByVal sender As Object, ByVal e As KeyEventArgs)
        '01. Identificamos
        Select Case e.KeyCode
            Case System.Windows.Forms.Keys.Enter
                '
                If Me.GetSelectedGrid(True) IsNot Nothing Then

                    Me.OpenDetail(Me.GetSelectedGrid(True))
                End If
                ' Setting SuppressKeyPress stops the grid from also handling Enter as a move to
                ' the next row; it is set even when no grid is selected.
                e.SuppressKeyPress = True
                '
        End Select
    End Sub

    Protected Overrides Sub BorrarPrincipal()

        ' Teardown is skipped entirely if the form never finished loading.
        If Not (Me.Cargado) Then Exit Sub

        ' The profile's panel events and handlers are removed before Dispose so it cannot call
        ' back into the form while being torn down.
        Me._reportProfile.QuitarEventos(Me.GetPanelOrden())
        Me._reportProfile.QuitarEventos(Me.GetPanelOpciones())
        Me._reportProfile.QuitarEventos(Me.GetPanelTipoObjeto())

        RemoveHandler Me._reportProfile.GeneralHabilitado, AddressOf Me.GeneralHabilitado
        RemoveHandler Me._reportProfile.CambiarReporte, AddressOf Me.ApplyReportAction
        RemoveHandler Me._reportProfile.Modificado, AddressOf Me.SetToolbarButtonEnabled
        Me._reportProfile.Dispose()

        RemoveHandler Me._closeCommandList.UnSeleccionado, AddressOf Me.ApplyColumnVisibility
        ' Total filters are removed while the filter objects are still alive; disposal follows.
        Me.RemoveTotalFilters(True)
        Me.CurrencyFilter.Dispose()
        Me.DocumentFilter.Dispose()
        Me._printCommandList.Dispose()
        Me.BranchFilter.Dispose()
        Me.ProductFilter.Dispose()
        Me.LineFilter.Dispose()
        Me.ZoneFilter.Dispose()
        Me._closeCommandList.Dispose()
        Me._taxes.Clear()
        Me.ClientFilter.Dispose()
        Me.SalesmanFilter.Dispose()

        ' The disposed fields are set to Nothing; _taxes is cleared but keeps its instance.
        Me._closeCommandList = Nothing
        Me.CurrencyFilter = Nothing
        Me.DocumentFilter = Nothing
        Me._printCommandList = Nothing
        Me.BranchFilter = Nothing
        Me.ProductFilter = Nothing
        Me.LineFilter = Nothing
        Me.ZoneFilter = Nothing
        Me.ClientFilter = Nothing
        Me.SalesmanFilter = Nothing

        ' The base teardown runs last, after this form's own objects are released.
        MyBase.BorrarPrincipal()
        '
    End Sub
    '
    Private Sub ShowPanel(ByVal mFiltro As String) Handles ComandosPrincipales.BotonAplicado
        '
        Dim mObjControl As Control = Me.GetPanelBotones().Controls.Find(StringTable.GetString(-943599054) & mFiltro, False)(0)
        mObjControl.Select()
        Dim mUbicacion As System.Drawing.Point = Me.GetComandosPrincipales().Posicion(mFiltro, mObjControl.Width)
        '
        If mObjControl IsNot Nothing Then
            mObjControl.Location = mUbicacion
            mObjControl.Show()
            mObjControl.BringToFront()
        End If
        '
    End Sub
    '
    Private Sub ShowPanelSecondary(ByVal mFiltro As String) Handles ComandosSecundarios.BotonAplicado
        '
        Dim mObjControl As Control = Me.GetPanelBotones().Controls.Find(StringTable.GetString(-943599054) & mFiltro, False)(0)
        mObjControl.Select()
        Dim mUbicacion As System.Drawing.Point = Me.GetComandosSecundarios().Posicion(mFiltro, mObjControl.Width)
        '
        If mObjControl IsNot Nothing Then
            mObjControl.Location = mUbicacion
            mObjControl.Show()
            mObjControl.BringToFront()
        End If
        '
    End Sub
    '
    Protected Overrides Function AplicacionTecla(ByVal mControl As System.Windows.Forms.Control, ByVal keydata As System.Windows.Forms.Keys) As Boolean
        '
        Select Case keydata
            Case (System.Windows.Forms.Keys.Escape)
                ' Escape hides every filter panel and clears both bars' last-shown markers;
                ' returning True marks the key as handled, so the base class never sees it.
                Call Me.HideAllPanels(True)
                '
                Return True
                '
        End Select
        '
        Return MyBase.AplicacionTecla(mControl, keydata)
        '
    End Function
    '
    Private Sub HidePanelsWithoutReset() Handles ComandosPrincipales.OcultarTodo, ComandosSecundarios.OcultarTodo
        '
        Me.HideAllPanels(False)
        '
    End Sub
    '
    Private Sub HideAllPanels(ByVal mResetear As Boolean)
        '
        Dim mControl As Control
        '
        For Each mObjeto As Object In Me.GetPanelBotones().Controls
            mControl = CType(mObjeto, Control)

            ' Only controls that are Panels and whose name contains the panel prefix are hidden;
            ' other controls in the buttons panel stay as they are.
            If Not TypeOf (mControl) Is Panel Then Continue For
            If mControl.Name.Contains(StringTable.GetString(-943599054)) Then
                mControl.Hide()
            End If
        Next
        '
        If mResetear Then
            ' An empty string clears each bar's record of the panel it last showed.
            Me.GetComandosPrincipales().UltimoMostrado = String.Empty
            Me.GetComandosSecundarios().UltimoMostrado = String.Empty
        End If
        '
    End Sub
    '
End Class
