' Manages the work-order report form's controls and commands. Saved choices are read from the
' report profile into radio buttons, check boxes and the client editor. Toolbar button names are
' routed to grid actions, list copies, tab switching and profile open or save. Grid clicks and the
' Enter key reuse the same Open* helpers as the buttons, with GetSelectedGrid choosing the target
' grid. When the main record is released, profile handlers and child lists are torn down. Filter
' panels in panel 02 are placed beside the command-bar button that asked for them, and hidden by
' Escape or by either bar's hide-all event.
Imports DrataLor

Partial Public Class frm_rOrdenesTrabajo
    Inherits frmDatos

#Region "Reporte"
    ''' <summary>
    ''' In each of the three panels, the radio button whose integer Tag equals the stored profile
    ''' value is checked. The second argument to LeerValor is the fallback, so panel 05 defaults to
    ''' tag 2 and panels 06 and 09 to tag 1. If no Tag matches, this loop checks nothing in that
    ''' panel.
    ''' </summary>
    Private Sub LoadRadioButtonStates()
        For Each tControl As Control In GetPanel05().Controls
            If TypeOf (tControl) Is RadioButton Then
                If CInt(_reportProfile.LeerValor(StringTable.GetString(-943572923), 2)) = CInt(tControl.Tag) Then
                    CType(tControl, RadioButton).Checked = True
                End If
            End If
        Next
        For Each tcontrol As Control In GetPanel06().Controls
            If TypeOf (tcontrol) Is RadioButton Then
                If CInt(_reportProfile.LeerValor(StringTable.GetString(-943585778), 1)) = CInt(tcontrol.Tag) Then
                    CType(tcontrol, RadioButton).Checked = True
                End If
            End If
        Next
        For Each tcontrol As Control In GetPanel09().Controls
            If TypeOf (tcontrol) Is RadioButton Then
                If CInt(_reportProfile.LeerValor(StringTable.GetString(-943585393), 1)) = CInt(tcontrol.Tag) Then
                    CType(tcontrol, RadioButton).Checked = True
                End If
            End If
        Next
        ' With nothing stored the client index is 0, and both check boxes below are unchecked,
        ' because a stored byte of 1 means checked and the fallback is 0.
        GetClientCodeEditor().IndiceCliente = CLng(_reportProfile.LeerValor(StringTable.GetString(-943586348), 0))
        GetCheckBox01().Checked = CByte(_reportProfile.LeerValor(StringTable.GetString(-943559491), 0)) = 1
        GetCheckBox02().Checked = CByte(_reportProfile.LeerValor(StringTable.GetString(-943558761), 0)) = 1
        ' The save button is shown only while the profile is not read-only, so a read-only profile
        ' cannot be overwritten from the toolbar.
        AppGlobals.Functions.BotonVisible(GetToolStrip(), StringTable.GetString(-943586538), Not _reportProfile.ModoLectura, False)
    End Sub
    ''' <summary>
    ''' Returns at once on a disposed form, and otherwise runs the base handler before matching the
    ''' button name. Each grid action does nothing when GetSelectedGrid returns Nothing. Open
    ''' actions pass True to GetSelectedGrid, while copy and report actions pass False.
    ''' </summary>
    Protected Overrides Sub BotonClick(ByVal mNombre As String, ByVal IndiceContenido As Long)
        If Me.IsDisposed Then Exit Sub
        MyBase.BotonClick(mNombre, IndiceContenido)
        Select Case mNombre
            Case StringTable.GetString(-943648226)
                LoadWorkOrderReport()
            Case StringTable.GetString(-943546286)
                If GetSelectedGrid(True) IsNot Nothing Then
                    OpenItemDetails(GetSelectedGrid(True))
                End If
            Case StringTable.GetString(-943643100)
                If GetSelectedGrid(True) IsNot Nothing Then
                    OpenSelectedRecord(GetSelectedGrid(True))
                End If
            Case StringTable.GetString(-943663910)
                If GetSelectedGrid(True) IsNot Nothing Then
                    OpenStatusRecord(GetSelectedGrid(True))
                End If
            Case StringTable.GetString(-943643069)
                If GetSelectedGrid(True) IsNot Nothing Then
                    OpenRelatedRecord(GetSelectedGrid(True))
                End If
            ' The three copy buttons differ only in the flag pair given to CopiarListado:
            ' True/True, False/False and False/True.
            Case StringTable.GetString(-943617441)
                If GetSelectedGrid(False) IsNot Nothing Then
                    AppGlobals.Functions.CopiarListado(GetSelectedGrid(False), True, True)
                End If
            Case StringTable.GetString(-943617426)
                If GetSelectedGrid(False) IsNot Nothing Then
                    AppGlobals.Functions.CopiarListado(GetSelectedGrid(False), False, False)
                End If
            Case StringTable.GetString(-943617411)
                If GetSelectedGrid(False) IsNot Nothing Then
                    AppGlobals.Functions.CopiarListado(GetSelectedGrid(False), False, True)
                End If
            Case StringTable.GetString(-943657894)
                If GetSelectedGrid(False) IsNot Nothing Then
                    OpenReport(GetSelectedGrid(False))
                End If
            Case StringTable.GetString(-943587137)
                GetTabHost().SelectedTab = GetTabHost().TabPages(0)
            Case StringTable.GetString(-943587085)
                Me._reportProfile.AbrirReporte(Me)
            Case StringTable.GetString(-943586538)
                Me._reportProfile.GuardarReporte()
            Case StringTable.GetString(-943586499)
                Me._reportProfile.GuardarComo(Me, True)
        End Select
    End Sub
    ''' <summary>
    ''' Header clicks (RowIndex -1) are ignored. Two pairs of named columns open the record or the
    ''' related record. Any other column depends on the grid's Tag: 1 opens item details, otherwise
    ''' the row's Tag is a key into _filterTotals, whose entry names the tab to show.
    ''' </summary>
    Private Sub OnGridCellClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs)
        If e.RowIndex < 0 Then Exit Sub
        Select Case CType(sender, DataGridView).Columns(e.ColumnIndex).Name
            Case StringTable.GetString(-943578082), StringTable.GetString(-943578080)
                Me.OpenSelectedRecord(Me.GetSelectedGrid(False))
            Case StringTable.GetString(-943692250), StringTable.GetString(-943692287)
                OpenRelatedRecord(GetSelectedGrid(False))
            Case Else
                If CByte(GetSelectedGrid(False).Tag) = 1 Then
                    Me.OpenItemDetails(GetSelectedGrid(False))
                Else
                    Dim mIndice As Object = CStr(GetGrid().Rows(e.RowIndex).Tag)
                    If mIndice IsNot Nothing Then
                        Dim mIndiceP As String = CStr(mIndice)
                        ' An empty row key means the row has no totals tab, so the selected tab is
                        ' left unchanged.
                        If mIndiceP.Length = 0 Then Exit Sub
                        GetTabHost().SelectedTab = CType(_filterTotals(mIndiceP), Estructuras.celTotalFiltro).Tab
                    End If
                End If
        End Select
    End Sub
    ''' <summary>
    ''' Enter opens item details, and SuppressKeyPress keeps the key from reaching the control's own
    ''' handling.
    ''' </summary>
    Private Sub OnReturnKeyPressed(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        Select Case e.KeyCode
            Case Keys.Enter
                If GetSelectedGrid(True) IsNot Nothing Then OpenItemDetails(GetSelectedGrid(True))
                e.SuppressKeyPress = True
        End Select
    End Sub
#End Region

#Region "Eliminar"
    ''' <summary>
    ''' Runs only after the form has loaded. Event handlers come off the panels and the profile
    ''' before the profile is disposed, and the UnSeleccionado handler comes off ListaFases before
    ''' that list is disposed. Each list is disposed and then set to Nothing, each entry in
    ''' _cellValues is disposed, and the base cleanup runs last.
    ''' </summary>
    Protected Overrides Sub BorrarPrincipal()
        If Not Cargado Then Exit Sub
        Me._reportProfile.QuitarEventos(GetPanel06())
        Me._reportProfile.QuitarEventos(GetPanel05())
        Me._reportProfile.QuitarEventos(GetPanel09())
        Me._reportProfile.QuitarEventos(GetPanel10())
        RemoveHandler Me._reportProfile.GeneralHabilitado, AddressOf GeneralHabilitado
        RemoveHandler Me._reportProfile.CambiarReporte, AddressOf ProcessReportRequest
        RemoveHandler Me._reportProfile.Modificado, AddressOf SetButtonsEnabled
        Me._reportProfile.Dispose()
        RemoveHandler Me.ListaFases.UnSeleccionado, AddressOf SetColumnVisibility
        Me.ClearFilterTotals(True)
        Me.ListaPersonal.Dispose()
        Me.ListaSecundaria.Dispose()
        Me.ListaDocumentos.Dispose()
        Me.ListaAcciones.Dispose()
        Me.ListaNotas.Dispose()
        Me.ListaHistorial.Dispose()
        Me.ListaTerciaria.Dispose()
        Me.ListaFases.Dispose()
        Me.ListaEstados.Dispose()
        Me.ListaPersonal = Nothing
        Me.ListaSecundaria = Nothing
        Me.ListaTerciaria = Nothing
        Me.ListaFases = Nothing
        Me.ListaDocumentos = Nothing
        Me.ListaAcciones = Nothing
        Me.ListaHistorial = Nothing
        Me.ListaEstados = Nothing
        Dim mTotal As Estructuras.celValores
        For Each mTotal In _cellValues
            mTotal.Dispose()
        Next
        MyBase.BorrarPrincipal()
    End Sub
    ''' <summary>
    ''' The panel's name is the shared prefix plus the button name, searched only among panel 02's
    ''' direct children. Command bar 1 computes its position from that button and the panel's width,
    ''' and BringToFront makes it overlay the other panels.
    ''' </summary>
    Private Sub ShowPanelWithPosition(ByVal pControl As String) Handles OcxComandos1.BotonAplicado
        Dim mControles() As Control = GetPanel02().Controls.Find(StringTable.GetString(-943599054) & pControl, False)
        Dim mControl As Control = mControles(0)
        mControl.Select()
        Dim mposicion As Point = GetCommandBar01().Posicion(pControl, mControl.Width)
        If mControl IsNot Nothing Then
            mControl.Location = mposicion
            mControl.Show()
            mControl.BringToFront()
        End If
    End Sub
    ''' <summary>
    ''' Same as ShowPanelWithPosition, except that command bar 2 computes the position.
    ''' </summary>
    Private Sub ShowPanelWithLayout(ByVal pControl As String) Handles OcxComandos2.BotonAplicado
        Dim mControles() As Control = GetPanel02().Controls.Find(StringTable.GetString(-943599054) & pControl, False)
        Dim mControl As Control = mControles(0)
        mControl.Select()
        Dim mposicion As Point = GetCommandBar02().Posicion(pControl, mControl.Width)
        If mControl IsNot Nothing Then
            mControl.Location = mposicion
            mControl.Show()
            mControl.BringToFront()
        End If
    End Sub
    ''' <summary>
    ''' Escape hides every filter panel and also clears both bars' UltimoMostrado, returning True to
    ''' mark the key as handled. All other keys go to the base class.
    ''' </summary>
    Protected Overrides Function AplicacionTecla(ByVal mControl As Control, ByVal keydata As System.Windows.Forms.Keys) As Boolean
        Select Case keydata
            Case Keys.Escape
                HideFilterPanels(True)
                Return True
            Case Else
                Return MyBase.AplicacionTecla(mControl, keydata)
        End Select
    End Function
    ''' <summary>
    ''' A hide-all event from either bar hides the panels but keeps UltimoMostrado, unlike Escape.
    ''' </summary>
    Private Sub HidePanels() Handles OcxComandos1.OcultarTodo, OcxComandos2.OcultarTodo
        HideFilterPanels(False)
    End Sub
    ''' <summary>
    ''' Only Panel controls whose name contains the shared prefix are hidden, and other children of
    ''' panel 02 stay visible. Passing True additionally resets both bars' last-shown names to
    ''' empty.
    ''' </summary>
    Private Sub HideFilterPanels(ByVal BorrarMostrados As Boolean)
        For Each tControl As Control In GetPanel02().Controls
            If TypeOf (tControl) Is Panel Then
                If tControl.Name.Contains(StringTable.GetString(-943599054)) Then tControl.Hide()
            End If
        Next
        If BorrarMostrados Then
            GetCommandBar01().UltimoMostrado = String.Empty
            GetCommandBar02().UltimoMostrado = String.Empty
        End If
    End Sub
#End Region

End Class
