' Handles toolbar buttons, grid clicks and key presses on the labor sales report form, and tears
' down its lists and event wiring when the form is cleared. Button names are compared with strings
' returned by StringDecoder, so a button acts only when its name equals one of those values.
' Floating panels inside the list panel share a name prefix and are shown by button name, placed
' by the Commands01 or Commands02 toolbar, and hidden together by that prefix. BorrarPrincipal
' unhooks profile and column events before disposing those objects.
Imports DrataLor
Imports DrataLor.Estructuras

Partial Public Class frm_rLaborVenta
    Inherits frmDatos

#Region "Propiedades"
#End Region

#Region "Controles"
#End Region
#Region "Metodos"

#Region "Botones"
    ''' <summary>
    ''' The base handler runs first, then the name picks one action. Drill-in actions fetch the grid
    ''' with GetCurrentGrid(True), while copy and print use GetCurrentGrid(False). An action is
    ''' skipped when that grid is Nothing, and an unmatched name does nothing here.
    ''' </summary>
    Protected Overrides Sub BotonClick(ByVal mNombre As String, ByVal IndiceContenido As Long)
        ' A click that arrives after disposal is ignored, so the disposed profile and released
        ' controls are never touched.
        If Me.IsDisposed Then : Exit Sub : End If

        MyBase.BotonClick(mNombre, IndiceContenido)

        Select Case mNombre
            Case StringDecoder.GetString(-943648226)
                LoadLaborSalesReport()
            Case StringDecoder.GetString(-943663910)
                If GetCurrentGrid(True) IsNot Nothing Then
                    OpenLinkedItem(GetCurrentGrid(True))
                End If
            Case StringDecoder.GetString(-943579075)
                If GetCurrentGrid(True) IsNot Nothing Then
                    OpenItemDetail(GetCurrentGrid(True))
                End If
            Case StringDecoder.GetString(-943617441)
                ' The three copy actions differ only in the two Boolean flags passed to
                ' CopiarListado: (True, True), (False, False) and (False, True).
                If GetCurrentGrid(False) IsNot Nothing Then AppGlobals.Functions.CopiarListado(GetCurrentGrid(False), True, True)
            Case StringDecoder.GetString(-943617426)
                If GetCurrentGrid(False) IsNot Nothing Then AppGlobals.Functions.CopiarListado(GetCurrentGrid(False), False, False)
            Case StringDecoder.GetString(-943617411)
                If GetCurrentGrid(False) IsNot Nothing Then AppGlobals.Functions.CopiarListado(GetCurrentGrid(False), False, True)
            Case StringDecoder.GetString(-943657894)
                If GetCurrentGrid(False) IsNot Nothing Then PrintReport(GetCurrentGrid(False))
            Case StringDecoder.GetString(-943587137)
                ' Returns to the first tab page.
                Me.TabControl.SelectedTab = Me.TabControl.TabPages(0)
            Case StringDecoder.GetString(-943587085)
                _reportProfile.AbrirReporte(Me)
            Case StringDecoder.GetString(-943586538)
                _reportProfile.GuardarReporte()
            Case StringDecoder.GetString(-943586499)
                _reportProfile.GuardarComo(Me, True)
            Case StringDecoder.GetString(-943605816)
                If GetCurrentGrid(True) IsNot Nothing Then
                    OpenToolsForm(GetCurrentGrid(True))
                End If
        End Select
    End Sub
#End Region

    ''' <summary>
    ''' Header clicks, where RowIndex is below zero, are ignored. A current grid whose Tag converts
    ''' to 1 opens the item detail. Otherwise the clicked row's Tag is a key into _totalFilters, and
    ''' that filter's tab is selected. Rows with no Tag or an empty one do nothing.
    ''' </summary>
    Private Sub HandleGridCellClick(ByVal sender As Object, _
                    ByVal e As System.Windows.Forms.DataGridViewCellEventArgs)

        If e.RowIndex < 0 Then Exit Sub

        If CByte(GetCurrentGrid(False).Tag) = 1 Then
            OpenItemDetail(GetCurrentGrid(False))
        Else
            Dim mEtiqueta = CStr(GetDataGridView().Rows(e.RowIndex).Tag)
            If mEtiqueta IsNot Nothing Then
                Dim mClave = mEtiqueta

                If mClave.Length = 0 Then Exit Sub

                ' The key must exist in _totalFilters, since Collection lookup by a missing key
                ' throws.
                Me.TabControl.SelectedTab = CType(_totalFilters(mClave), celTotalFiltro).Tab
            End If
        End If

    End Sub


    Private Sub HandleEnterKey(ByVal sender As Object, _
                    ByVal e As System.Windows.Forms.KeyEventArgs)
        Select Case e.KeyCode
            Case Keys.Enter
                If GetCurrentGrid(True) IsNot Nothing Then
                    OpenItemDetail(GetCurrentGrid(True))
                End If
                ' Enter is suppressed even when no grid is found, so the key press never reaches
                ' the focused control.
                e.SuppressKeyPress = True
        End Select
    End Sub


    ''' <summary>
    ''' Does nothing before the form has loaded. Profile events are removed from each panel, and the
    ''' form's own handlers are detached, before the profile is disposed. ClearFilters(True) runs
    ''' while the lists still exist. The lists are then disposed and set to Nothing, and the base
    ''' teardown runs last.
    ''' </summary>
    Protected Overrides Sub BorrarPrincipal()
        If Cargado = False Then Exit Sub

        _reportProfile.QuitarEventos(GetPanel06())
        _reportProfile.QuitarEventos(GetPanel13())
        _reportProfile.QuitarEventos(GetPanel12())
        _reportProfile.QuitarEventos(GetPanel10())
        _reportProfile.QuitarEventos(GetPanel03())
        _reportProfile.QuitarEventos(GetOptionsPanel())

        RemoveHandler _reportProfile.GeneralHabilitado, AddressOf GeneralHabilitado
        RemoveHandler _reportProfile.CambiarReporte, AddressOf ExportReport
        RemoveHandler _reportProfile.Modificado, AddressOf SetToolbarEnabled

        _reportProfile.Dispose()

        RemoveHandler Me._columnList.UnSeleccionado, AddressOf SetColumnVisible

        ClearFilters(True)

        Me._clerkList.Dispose()
        Me._commandListSecond.Dispose()
        Me._channelCommand.Dispose()
        Me._commandListFourth.Dispose()
        Me._columnList.Dispose()
        Me._commandListFifth.Dispose()

        Me._clerkList = Nothing
        Me._commandListSecond = Nothing
        Me._channelCommand = Nothing
        Me._commandListFourth = Nothing
        Me._columnList = Nothing
        Me._commandListFifth = Nothing

        If _toolsForm IsNot Nothing Then
            _toolsForm.Dispose()
        End If


        MyBase.BorrarPrincipal()
    End Sub

    ''' <summary>
    ''' Element 0 of the Find result is read directly, so a direct child panel named with the prefix
    ''' plus mNombre must exist. Commands02 computes the location from the button name and the panel
    ''' width, and the panel is then shown on top.
    ''' </summary>
    Private Sub ShowPanelWithPrimaryPosition(ByVal mNombre As String) Handles Commands02.BotonAplicado
        Dim mPanel As Control = Me.GetListPanel().Controls.Find(StringDecoder.GetString(-943599054) & mNombre, False)(0)
        mPanel.Select()
        Dim mPosicion = GetCommands02().Posicion(mNombre, mPanel.Width)

        If mPanel IsNot Nothing Then
            mPanel.Location = mPosicion
            mPanel.Show()
            mPanel.BringToFront()
        End If
    End Sub

    ''' <summary>
    ''' Works like the Commands02 handler, but Commands01 supplies the position.
    ''' </summary>
    Private Sub ShowPanelWithSecondaryPosition(ByVal mNombre As String) Handles Commands01.BotonAplicado
        Dim mPanel As Control = Me.GetListPanel().Controls.Find(StringDecoder.GetString(-943599054) & mNombre, False)(0)
        mPanel.Select()
        Dim mPosicion = GetCommands01().Posicion(mNombre, mPanel.Width)

        If mPanel IsNot Nothing Then
            mPanel.Location = mPosicion
            mPanel.Show()
            mPanel.BringToFront()
        End If
    End Sub

    ''' <summary>
    ''' Escape hides every prefixed panel and resets both toolbars' last-shown name, and True marks
    ''' the key as handled. Other keys go to the base class.
    ''' </summary>
    Protected Overrides Function AplicacionTecla(ByVal mControl As Control, _
                                                 ByVal keydata As System.Windows.Forms.Keys) As Boolean
        Select Case keydata
            Case Keys.Escape
                HidePanels(True)
                Return True
        End Select
        Return MyBase.AplicacionTecla(mControl, keydata)
    End Function

    ''' <summary>
    ''' Either toolbar's OcultarTodo hides the panels but keeps UltimoMostrado.
    ''' </summary>
    Private Sub HidePanelsWithoutReset() Handles Commands01.OcultarTodo, Commands02.OcultarTodo
        HidePanels(False)
    End Sub

    ''' <summary>
    ''' Only direct children of the list panel that are Panels with the prefix in their name are
    ''' hidden. Other controls stay as they are.
    ''' </summary>
    Private Sub HidePanels(ByVal mReiniciar As Boolean)
        Dim mPanel As System.Windows.Forms.Control

        For Each f As Control In Me.GetListPanel().Controls
            If TypeOf f Is Panel Then
                mPanel = CType(f, Panel)

                If mPanel.Name.Contains(StringDecoder.GetString(-943599054)) Then
                    mPanel.Hide()
                End If
            End If
        Next

        ' With reset, both toolbars forget their last-shown panel name.
        If mReiniciar = True Then
            GetCommands02().UltimoMostrado = String.Empty : GetCommands01().UltimoMostrado = String.Empty
        End If

    End Sub

#End Region
End Class
