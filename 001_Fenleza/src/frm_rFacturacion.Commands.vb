' Routes toolbar button names to report, print, copy, chart and report-profile actions, and opens
' a grid's report on a cell click or on Enter. It also shows the floating "pnl" filter panels at
' the spot the command bars compute, and hides them again. BorrarPrincipal detaches the profile
' and radio-button handlers first, then disposes the command lists and filter tabs, and calls the
' base class last. Escape hides every filter panel and clears the command bar's last-shown marker,
' while the bars' hide-all events hide the panels but keep that marker.
Imports System.Data.SqlClient
Imports DrataLor
Imports DrataLor.Estructuras
Imports DrataLor.frmPerfilreporte
Imports System.Linq

Partial Public Class frm_rFacturacion
    Inherits frmDatos


    Protected Overrides Sub BotonClick(ByVal mNombre As String, ByVal IndiceContenido As Long)
        ' Returns before even the base handler runs once the form is disposed.
        If Me.IsDisposed Then Exit Sub

        MyBase.BotonClick(mNombre, IndiceContenido)

        Select Case mNombre
            Case "Filtros"
                LoadInvoiceRows()
            Case "Listado"
                ' Report and print commands ask for the grid with True, copy and chart commands
                ' with False; each case does nothing when no grid comes back.
                If GetCurrentGrid(True) IsNot Nothing Then ShowDocumentReport(GetCurrentGrid(True))
            Case "Mostrar"
                If GetCurrentGrid(True) IsNot Nothing Then PrintDocumentSummary(GetCurrentGrid(True))
            Case "CopiarTabla"
                If GetCurrentGrid(False) IsNot Nothing Then AppGlobals.Functions.CopiarListado(GetCurrentGrid(False), True, True)
            Case "CopiarContenidos"
                If GetCurrentGrid(False) IsNot Nothing Then AppGlobals.Functions.CopiarListado(GetCurrentGrid(False), False, False)
            Case "CopiarTablaSinColores"
                If GetCurrentGrid(False) IsNot Nothing Then AppGlobals.Functions.CopiarListado(GetCurrentGrid(False), False, True)
            Case "Grafica"
                If GetCurrentGrid(False) IsNot Nothing Then OpenReportPreview(GetCurrentGrid(False))
            Case "Informe"
                ' Selects the first page of the report tabs.
                GetReportTabs().SelectedTab = GetReportTabs().TabPages(0)
            Case "ReporteAbrir"
                _reportProfile.AbrirReporte(Me)
            Case "ReporteGuardar"
                _reportProfile.GuardarReporte()
            Case "ReporteGuardarComo"
                _reportProfile.GuardarComo(Me, True)
            Case "CambioEstado"
                ShowCfdDownload()
        End Select
    End Sub

    Private Sub OnListingCellClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs)
        Dim mValor As Object
        If e.RowIndex >= 0 Then
            ' A grid Tag of 1 opens the document report; any other value, including a missing Tag,
            ' which CByte turns into 0, treats the row Tag as a key into _filterTabs.
            If CByte(GetCurrentGrid(False).Tag) = 1 Then
                ShowDocumentReport(GetCurrentGrid(False))
            Else
                ' CStr of a missing row Tag gives Nothing, so untagged rows are skipped by the
                ' check below.
                mValor = CStr(GetDataGrid().Rows(e.RowIndex).Tag)
                If mValor IsNot Nothing Then
                    Dim mClave As String = mValor
                    ' The Length is used as a Boolean, so an empty key selects no tab.
                    If mClave.Length Then
                        GetReportTabs().SelectedTab = CType(_filterTabs(mClave), celTotalFiltro).Tab
                    End If
                End If
            End If
        End If
    End Sub

    Private Sub OnListingKeyDown(ByVal sender As Object, ByVal e As KeyEventArgs)
        Select Case e.KeyCode
            Case Keys.Enter
                If GetCurrentGrid(True) IsNot Nothing Then ShowDocumentReport(GetCurrentGrid(True))
                ' Stops the grid from also handling Enter as its usual move to the next row.
                e.SuppressKeyPress = True
        End Select
    End Sub

    Protected Overrides Sub BorrarPrincipal()
        ' Skips all teardown, the base class's included, when the form never finished loading.
        If Not Cargado Then Exit Sub

        _reportProfile.QuitarEventos(GetFilterPanel())
        _reportProfile.QuitarEventos(GetSearchPanel())
        _reportProfile.QuitarEventos(GetTypePanel())
        _reportProfile.QuitarEventos(GetExportPanel())

        RemoveHandler _reportProfile.GeneralHabilitado, AddressOf GeneralHabilitado
        RemoveHandler _reportProfile.CambiarReporte, AddressOf RefreshReportState
        RemoveHandler _reportProfile.Modificado, AddressOf SetToolStripEnabled

        Dim mRadio As RadioButton
        ' Every control in the type panel is cast to RadioButton, so the panel must hold only
        ' radio buttons.
        For Each mRadio In GetTypePanel().Controls
            RemoveHandler mRadio.CheckedChanged, AddressOf OnTypeRadioClick
        Next

        AppGlobals.Functions.DescargarObjetos(GetTypePanel())
        RemoveHandler _commandList.UnSeleccionado, AddressOf SetColumnVisibility
        _reportProfile.Dispose()

        RemoveFilterTabs(True)

        _commandListA.Dispose()
        _commandListH.Dispose()

        _commandListB.Dispose()
        _commandListC.Dispose()
        _commandListD.Dispose()
        _commandList.Dispose()
        _commandListE.Dispose()
        _commandListF.Dispose()
        _taxList.Clear()
        _commandListExtra.Dispose()

        ' The lists are released only after all of them have been disposed above.
        _commandListA = Nothing
        _commandList = Nothing
        _commandListH = Nothing

        _commandListB = Nothing
        _commandListC = Nothing
        _commandListD = Nothing
        _commandListE = Nothing
        _commandListF = Nothing
        _commandListExtra = Nothing


        ' Base teardown runs last, after this form's handlers and lists are gone.
        MyBase.BorrarPrincipal()
    End Sub

    Private Sub ShowFilterPanel(ByVal mPanel As String) Handles CommandBar.BotonAplicado
        Dim mControl
        ' Looks up only direct children of the main panel by name; for example, button "Filtros"
        ' needs a child named "pnlFiltros".
        mControl = GetMainPanel().Controls.Find("pnl" & mPanel, False)(0)
        mControl.Select()
        Dim Pt As System.Drawing.Point
        ' The command bar places the panel from the button's name and the panel's width.
        Pt = GetCommandBar().Posicion(mPanel, mControl.Width)
        If (mControl IsNot Nothing) Then
            mControl.Location = Pt
            mControl.Show()
            mControl.BringToFront()
        End If
    End Sub

    Private Sub ShowFilterPanelWithLayout(ByVal mPanel As String) Handles FooterCommands.BotonAplicado
        Dim mControl
        mControl = GetMainPanel().Controls.Find("pnl" & mPanel, False)(0)
        mControl.Select()
        Dim Pt As System.Drawing.Point
        ' Same as ShowFilterPanel, except that the footer bar computes the position.
        Pt = GetFooterCommands().Posicion(mPanel, mControl.Width)
        If (mControl IsNot Nothing) Then
            mControl.Location = Pt
            mControl.Show()
            mControl.BringToFront()
        End If
    End Sub

    Protected Overrides Function AplicacionTecla(ByVal mControl As Control, ByVal keydata As System.Windows.Forms.Keys) As Boolean
        Dim Resultado As Boolean

        Select Case keydata
            Case Keys.Escape
                ' Returns True so the base class does not also handle Escape.
                HideFilterPanels(True)
                Resultado = True
            Case Else
                Resultado = MyBase.AplicacionTecla(mControl, keydata)
        End Select

        Return Resultado
    End Function

    Private Sub HideFilterPanelsSilently() Handles CommandBar.OcultarTodo, FooterCommands.OcultarTodo

        ' Passes False, so the command bar's last-shown marker is kept.
        HideFilterPanels(False)
    End Sub


    Private Sub HideFilterPanels(ByVal mReiniciar As Boolean)
        Dim mControl As Control

        For Each mControl In GetMainPanel().Controls
            If (TypeOf (mControl) Is Panel) Then
                ' Only panels whose name contains "pnl" anywhere are hidden; other children stay
                ' visible.
                If mControl.Name.Contains("pnl") Then
                    mControl.Hide()
                End If
            End If
        Next
        If mReiniciar Then
            ' Clears the record of the last panel the command bar showed.
            GetCommandBar().UltimoMostrado = String.Empty
        End If
    End Sub

End Class
