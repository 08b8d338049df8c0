' Builds a movements report and shows it as one summary grid plus one tab and grid per group.
' Filter choices come from two command bars, a date range selector and the option panels, and all
' of them are bound to the report profile held in Perfil. GenerarReporte reads those settings,
' joins them into one query and runs it. It routes each returned row into a group grid that
' ObtenerTotal finds or creates in the Totales collection, and adds the row's quantities and
' amount to that group's line in GridMovements. Sum lines come after loading, and for grouping
' types other than 1 TotalesGenerales builds a combined grid. Cargar must run CargarControles
' first, because Perfil, the command lists and Totales are created there and later methods use
' them; BorrarPrincipal removes the handlers and disposes those objects.
Imports DrataLor
Imports DrataLor.Estructuras

Public Class frm_rMovimientos

    ''' <summary>
    ''' Command lists returned by the two command bars; GenerarReporte builds its query from their
    ''' FiltroSeleccionado fragments, and ActualizarControles reloads them when the profile changes.
    ''' </summary>
    Private lstIndividual As DrataLor.ocxListaComando
    Private lstAgrupar As DrataLor.ocxListaComando
    Private lstAnio As DrataLor.ocxListaComando
    Private lstMes As DrataLor.ocxListaComando
    Private lstLote As DrataLor.ocxListaComando
    ''' <summary>
    ''' Its items are the group grid's column headers, keyed by column index, so each item's Tag is
    ''' the index of the column it shows or hides.
    ''' </summary>
    Private lstColumnas As DrataLor.ocxListaComando
    Private lstTiposObjeto As DrataLor.ocxListaComando
    ''' <summary>
    ''' Holds celTotalFiltro groups keyed by group key (spaces replaced by underscores); VB
    ''' Collection keys ignore case, so keys differing only in case share one group. It also holds
    ''' the combined group when the grouping type is not 1.
    ''' </summary>
    Private Totales As Microsoft.VisualBasic.Collection
    ''' <summary>
    ''' The last report type, date range and row filter used; a change in any of them makes
    ''' GenerarReporte discard every group instead of reusing the existing tabs.
    ''' </summary>
    Private UltimoTipoReporte As Integer
    Private UltimaFechaIni As Date
    Private UltimaFechaFin As Date
    ''' <summary>
    ''' Report profile that stores the filter and option settings; it is created in CargarControles
    ''' and disposed in BorrarPrincipal.
    ''' </summary>
    Private Perfil As DrataLor.frmPerfilreporte
    ''' <summary>
    ''' Profile key passed to Perfil.Cargar to choose which stored report family this form reads and
    ''' writes.
    ''' </summary>
    Private ClaveReporte As String = StringTable.GetString(-943539999)
    Private UltimoTipo As Byte

    Public Overrides Sub Cargar(mIndice As Long, mEmpresa As Long, _
                                Opcion1 As Long, Opcion2 As Long, Opcion3 As Long, Opcion4 As Long, _
                                mTipoObjetoPropietario As DrataLor.Estructuras.dcTipoObjeto, mLineaFlujoTrabajo As DrataLor.clsLineaFlujoTrabajo)
        MyBase.Cargar(mIndice, mEmpresa, Opcion1, Opcion2, Opcion3, Opcion4, mTipoObjetoPropietario, mLineaFlujoTrabajo)
        ' Must run before the header code below, which reads Perfil.NombreReporte, and before
        ' anything that touches the lists or Totales.
        Call CargarControles(0)
        Call TerminarCarga(False)
        ' The header panel is sized before BuildSidebarPanel fills it, and its title line
        ' needs Perfil, which CargarControles creates.
        Me.ObtenerPanelCabecera().Height = 65
        Call AppGlobals.BuildSidebarPanel(Me.ObtenerPanelCabecera(), 1)
        Call AppGlobals.SetPanelValue(Me.ObtenerPanelCabecera().Controls.Item(StringTable.GetString(-943674371)), StringTable.GetString(-943628425), Me.Perfil.NombreReporte, 0)
        ' The tab strip of the base form is hidden; navigation between groups happens through
        ' TabMain and the summary grid instead.
        Me.ObtenerFichas().Hide()
    End Sub

    Public Overrides ReadOnly Property Nombre() As String
        Get
            Return "frm_rMovimientos"
        End Get
    End Property

    ''' <summary>
    ''' When content index 1 is clicked, focus goes to the summary grid; the save button is then
    ''' made visible if needed before the base handling runs.
    ''' </summary>
    Protected Overrides Sub FichaClick(ByVal mBoton As String, ByVal IndiceContenido As Long, ByRef Cancelar As Boolean)
        Select Case IndiceContenido
            Case 1
                Call AppGlobals.Functions.DarFoco(Me.GridMovements, False)
        End Select
        If Not GuardarVisible Then
            Call MostrarGuardar(True)
        End If
        MyBase.FichaClick(mBoton, IndiceContenido, Cancelar)
    End Sub

    ''' <summary>
    ''' Only Tipo 0 does anything; any other value leaves the form unchanged.
    ''' </summary>
    Private Sub CargarControles(ByVal Tipo As Long)

        Select Case Tipo
            Case 0
                Dim mFichas As objFichas.Fichas = Me.ObtenerFichas()
                Call AppGlobals.AddToolStripButtonFor(Nombre, mFichas, StringTable.GetString(-943674868), 1, StringTable.GetString(-943674868), "", 1, Nothing, Nothing, 1)
                Me.EstablecerFichas(mFichas)
                Call AppGlobals.Variables.MostrarDatosEmpresa(AppGlobals.Connection, Me._datosEmpresa, Empresa, False)
                ' The toolbar is built only when it has no items, so a second call cannot add
                ' duplicate buttons.
                If Me.ToolStripMain.Items.Count = 0 Then
                    Call AppGlobals.AddToolStripSeparator(Me.ToolStripMain, StringTable.GetString(-943663200), "")
                    Call AppGlobals.AddToolStripButton("", Me.ToolStripMain, StringTable.GetString(-943587137), 33, StringTable.GetString(-943587137), "", 0, AddressOf BarraBotonClick, "", 1)
                    Call AppGlobals.AddToolStripButton(Nombre, Me.ToolStripMain, StringTable.GetString(-943671854), 2, StringTable.GetString(-943671854), "", 0, AddressOf BarraBotonClick, "", 1)
                    Call AppGlobals.AddToolStripButton(Nombre, Me.ToolStripMain, StringTable.GetString(-943558660), 1, StringTable.GetString(-943682526), "", 0, AddressOf BarraBotonClick, "", 1)
                    Call AppGlobals.AddToolStripSeparator(Me.ToolStripMain, StringTable.GetString(-943682002), "")
                    Call AppGlobals.AddToolStripButton("", Me.ToolStripMain, "Refrescar", 15, "Refrescar", "", 0, AddressOf BarraBotonClick, "", 1)
                    Call AppGlobals.AddToolStripSeparator(Me.ToolStripMain, StringTable.GetString(-943671815), "")
                    Call AppGlobals.AddReportMenuItems(Me.ToolStripMain, AddressOf BarraBotonClick, "")
                    Call AppGlobals.AddToolStripButton("", Me.ToolStripMain, StringTable.GetString(-943657894), 31, StringTable.GetString(-943657894), "", 0, AddressOf BarraBotonClick, "", 1)
                    Call AppGlobals.AddToolStripSeparator(Me.ToolStripMain, StringTable.GetString(-943587117), "")
                    ' This button has no click handler; the buttons and separator after it pass
                    ' its text as their ninth argument and use 3 instead of 1 as their last
                    ' argument.
                    Call AppGlobals.AddToolStripButton("", Me.ToolStripMain, StringTable.GetString(-943587102), 51, "", "", 0, Nothing, "", 2)
                    Call AppGlobals.AddToolStripButton("", Me.ToolStripMain, StringTable.GetString(-943587085), 34, StringTable.GetString(-943682526), "", 0, AddressOf BarraBotonClick, StringTable.GetString(-943587102), 3)
                    Call AppGlobals.AddToolStripSeparator(Me.ToolStripMain, StringTable.GetString(-943586556), StringTable.GetString(-943587102))
                    Call AppGlobals.AddToolStripButton("", Me.ToolStripMain, "Guardar", 6, StringTable.GetString(-943681577), "", 0, AddressOf BarraBotonClick, StringTable.GetString(-943587102), 3)
                    Call AppGlobals.AddToolStripButton("", Me.ToolStripMain, StringTable.GetString(-943586499), 35, "", "", 0, AddressOf BarraBotonClick, StringTable.GetString(-943587102), 3)
                End If

                ' Moves every Panel whose name contains "pnl2" from the form onto PanelMain and
                ' hides it, so the command bars can pop it up later. Reparenting removes the panel
                ' from Me.Controls and shifts the later controls down, so the index is stepped
                ' back to avoid skipping one. For example, with [A, pnl2X, B], pnl2X leaves at
                ' index 1, B moves to index 1, and the index goes 1 to 0 to 1, so B is checked
                ' next.
                Dim Ctl As System.Windows.Forms.Control
                Dim varI As Integer = 0
                While varI <= (Me.Controls.Count - 1)
                    Ctl = Me.Controls.Item(varI)
                    If TypeOf Ctl Is System.Windows.Forms.Panel Then
                        If Ctl.Name.Contains("pnl2") Then
                            Ctl.BackColor = AppGlobals.ColorPalette.FondoMarco
                            Ctl.Parent = Me.PanelMain
                            Ctl.Hide()
                            Ctl.BringToFront()
                            varI = varI - 1
                        End If
                    End If
                    varI = varI + 1
                End While
                ' The handlers are attached before Cargar and CargarReporte so that events raised
                ' while the profile loads already reach this form.
                Me.Perfil = New frmPerfilreporte()
                AddHandler Me.Perfil.GeneralHabilitado, AddressOf Me.GeneralHabilitado
                AddHandler Me.Perfil.CambiarReporte, AddressOf Me.Perfil_CambiarReporte
                AddHandler Me.Perfil.Modificado, AddressOf Me.Perfil_Modificado
                Call Me.Perfil.Cargar(ClaveReporte, Me.Empresa, 0)
                ' The form index holds the report id negated; Perfil_CambiarReporte opens new
                ' instances with -nuevo, so report 12 arrives as index -12 and is loaded here as
                ' 12.
                Call Me.Perfil.CargarReporte(-Me.Indice)
                Call Me.SearchBox.Cargar(True)
                With Me.CommandsPrimary
                    Call .Iniciar(My.Application.Info, Empresa, Nombre, Me.PanelMain, Me.tltAyuda)
                    ' The commands are handed Perfil and GeneralHabilitado; which commands the
                    ' profile stores depends on Perfil, while the returned lists are kept for
                    ' building the query.
                    Me.lstTiposObjeto = .AgregarComando(AddressOf GeneralHabilitado, "Imprimir", 9, CType(0, tsgTipoSeleccion), _
                                             "", True, Me.Perfil, 150, "", False)
                    ' Named commands without a list; when applied, the bar raises BotonAplicado
                    ' with a type string, and the handler shows the PanelMain panel named "pnl2"
                    ' plus that string.
                    Call .AgregarComando("ocxSeleccionFecha1", 6, 100, "")
                    ' The last argument is True only when the company's TecnicoAlmacen setting
                    ' equals 1.
                    Me.lstLote = .AgregarComando(AddressOf GeneralHabilitado, StringTable.GetString(-943669230), 1, CType(36, tsgTipoSeleccion), _
                                                      "", True, Me.Perfil, 100, "", (Me._datosEmpresa.TecnicoAlmacen = 1))
                    ' The grouping list receives a fixed text that joins seven numeric codes
                    ' between StringTable fragments.
                    Me.lstAgrupar = .AgregarComando(AddressOf GeneralHabilitado, "Agrupar por", 7, CType(14, tsgTipoSeleccion), _
                                        StringTable.GetString(-943552807) & CStr(209) & StringTable.GetString(-943717017) & CStr(208) & _
                                        StringTable.GetString(-943717017) & CStr(307) & StringTable.GetString(-943717017) & CStr(306) & _
                                        StringTable.GetString(-943717017) & CStr(401) & StringTable.GetString(-943717017) & CStr(402) & _
                                        StringTable.GetString(-943717017) & CStr(403) & StringTable.GetString(-943584243), _
                                        False, Me.Perfil, 100, "", False)
                    Me.lstColumnas = .AgregarComando(AddressOf GeneralHabilitado, StringTable.GetString(-943586388), 8, CType(0, tsgTipoSeleccion), _
                                             "", False, Me.Perfil, 100, "", False)
                    Call .AgregarComando("Columns", 5, 120, "")
                    ' Column visibility changes in this list are mirrored onto the group grids by
                    ' lstColumnas_UnSeleccionado.
                    AddHandler Me.lstColumnas.UnSeleccionado, AddressOf Me.lstColumnas_UnSeleccionado
                End With

                ' The secondary bar holds three list commands of selection type 40; their filters
                ' go into the query at indexes 3 to 5 of xVector.
                With Me.CommandsSecondary
                    Call .Iniciar(My.Application.Info, Empresa, Nombre, Me.PanelMain, Me.tltAyuda)
                    Me.lstIndividual = .AgregarComando(AddressOf GeneralHabilitado, "Reporte individual", 2, CType(40, tsgTipoSeleccion), _
                                         StringTable.GetString(-943655258), True, Me.Perfil, 120, "", False)
                    Me.lstAnio = .AgregarComando(AddressOf GeneralHabilitado, StringTable.GetString(-943667858), 3, CType(40, tsgTipoSeleccion), _
                                        StringTable.GetString(-943655224), True, Me.Perfil, 100, "", False)
                    Me.lstMes = .AgregarComando(AddressOf GeneralHabilitado, "Mes", 4, CType(40, tsgTipoSeleccion), _
                                        StringTable.GetString(-943655206), True, Me.Perfil, 100, "", False)
                End With

                Me.PanelDates.BackColor = AppGlobals.ColorPalette.FondoMarco

                ' The date selector reads and writes its range through Perfil and is placed inside
                ' PanelDates; GenerarReporte takes FechaIni and FechaFin from it.
                Me.DateRangeSelector.Iniciar(My.Application.Info, Me.Empresa, Me.Perfil, "", False)
                Me.DateRangeSelector.Cargar(Me.PanelDates)
                Me.TabMain.TabPages.Item("TabPage1").Text = AppGlobals.Languages.MensajePantallaReferencia(Nombre, "tcGrupos", 1, "")
                ' Summary grid columns: dgc1 holds the group label, dgc2 and dgc3 use the
                ' company's quantity decimals, and dgc4 uses its purchase amount decimals.
                ' AgregarTotales and GenerarReporte address these columns by name.
                Call AppGlobals.AddGridColumn(Nombre, Me.GridMovements, "dgc1", 0, 350, DataGridViewContentAlignment.MiddleLeft, CType(2, tvTipoCampo), 0, "")
                Call AppGlobals.AddGridColumn(Nombre, Me.GridMovements, "dgc2", 16, 100, DataGridViewContentAlignment.MiddleRight, CType(6, tvTipoCampo), Me._datosEmpresa.DecimalCantidades, "")
                Call AppGlobals.AddGridColumn(Nombre, Me.GridMovements, "dgc3", 17, 100, DataGridViewContentAlignment.MiddleRight, CType(6, tvTipoCampo), Me._datosEmpresa.DecimalCantidades, "")
                Call AppGlobals.AddGridColumn(Nombre, Me.GridMovements, "dgc4", 5, 100, DataGridViewContentAlignment.MiddleRight, CType(6, tvTipoCampo), Me._datosEmpresa.DecimalImportesCompra, "")

                ' Scans 1 to 1000 but adds only eight ids, so the list ends up in ascending order:
                ' 205, 210, 219, 303, 304, 401, 402, 403.
                With Me.lstTiposObjeto
                    Call .IniciarCargaManual()
                    For ID As Integer = 1 To 1000
                        If ID = 210 OrElse ID = 205 OrElse ID = 303 OrElse ID = 304 OrElse ID = 401 OrElse ID = 402 OrElse ID = 403 OrElse ID = 219 Then
                            Call .AgregarElementoManual(ID, AppGlobals.Variables.MostrarTipoObjeto(ID), 0)
                        End If
                    Next
                    Call .TerminarCargaManual()
                End With

                ' Called only after the option panels exist and Perfil has loaded, because it
                ' reads saved values from the profile.
                Call Me.MostrarOpciones()

                ' Must exist before the ObtenerTotal call below, which adds to it.
                Me.Totales = New Collection

                ' A throwaway group is created only to read its column headers. Each header that
                ' is not empty becomes a list item keyed by its column index, and the group is
                ' then discarded with LimpiarTotales(True). Because of this, the column order in
                ' ObtenerTotal fixes the indexes used by lstColumnas.
                With Me.lstColumnas
                    Call .IniciarCargaManual()
                    Dim aCol As System.Windows.Forms.DataGridViewColumn
                    Dim aTexto As String
                    Dim latotal As celTotalFiltro
                    latotal = Me.ObtenerTotal(StringTable.GetString(-943587137), "")
                    For Each aCol In latotal.Filtro.Columns
                        aTexto = aCol.HeaderText
                        If (aTexto.Length > 0) Then
                            Call .AgregarElementoManual(aCol.Index, aTexto, 0)
                        End If
                    Next
                    Call Me.LimpiarTotales(True)
                    Call .TerminarCargaManual()
                End With

                ' Lets the profile watch the check and option panels; BorrarPrincipal detaches the
                ' same panels.
                Call Me.Perfil.AgregarEventos(Me.PanelCheckGroup)
                Call Me.Perfil.AgregarEventos(Me.PanelOptionGroup)
                ' The profile starts as unmodified right after loading.
                Call Me.Perfil.EstadoGuardar(False)
        End Select

    End Sub

    ''' <summary>
    ''' Reloads every list and the date selector from the current profile, for example after another
    ''' saved report is chosen, then syncs the option controls.
    ''' </summary>
    Private Sub ActualizarControles()
        Call Me.lstIndividual.Recargar()
        Call Me.lstAnio.Recargar()
        Call Me.lstMes.Recargar()
        Call Me.lstAgrupar.Recargar()
        Call Me.lstLote.Recargar()
        Call Me.lstColumnas.Recargar()
        Call Me.lstTiposObjeto.Recargar()
        Call Me.DateRangeSelector.Recargar()
        Call Me.MostrarOpciones()
    End Sub

    ''' <summary>
    ''' The option radio whose Tag equals profile value "1" (default 1) is checked. That same value
    ''' is the report type in GenerarReporte, and "cfg003" is the row filter flag there. Guardar is
    ''' hidden while the profile is read-only.
    ''' </summary>
    Private Sub MostrarOpciones()
        For Each pnl As Control In Me.PanelOptionGroup.Controls
            If TypeOf pnl Is RadioButton Then
                If CInt(Me.Perfil.LeerValor("1", 1)) = CInt(pnl.Tag) Then CType(pnl, RadioButton).Checked = True
            End If
        Next
        Me.CheckOption.Checked = (CByte(Me.Perfil.LeerValor("cfg003", 0)) = 1)
        Call AppGlobals.Functions.BotonVisible(Me.ToolStripMain, "Guardar", Not (Me.Perfil.ModoLectura), False)
    End Sub

    ''' <summary>
    ''' Does nothing once the form is disposed. The base handler runs first, then the button name is
    ''' dispatched. GridActual(True) gives a grid only when it is a detail grid (Tag 1), so the open
    ''' actions skip the summary, while the copy and export actions accept any grid.
    ''' </summary>
    Protected Overrides Sub BotonClick(ByVal mNombre As String, ByVal IndiceContenido As Long)
        If Me.IsDisposed Then Exit Sub
        MyBase.BotonClick(mNombre, IndiceContenido)
        Select Case mNombre
            Case "Refrescar"
                Call GenerarReporte()
            Case StringTable.GetString(-943558660)
                If Me.GridActual(True) IsNot Nothing Then Call AbrirIdentificador(Me.GridActual(True))
            Case "Copiar"
                ' The three copy variants differ only in the two flags passed to CopiarListado.
                If Me.GridActual(False) IsNot Nothing Then Call AppGlobals.Functions.CopiarListado(Me.GridActual(False), True, True)
            Case "Copiar_"
                If Me.GridActual(False) IsNot Nothing Then Call AppGlobals.Functions.CopiarListado(Me.GridActual(False), False, False)
            Case "CopiarTodo"
                If Me.GridActual(False) IsNot Nothing Then Call AppGlobals.Functions.CopiarListado(Me.GridActual(False), False, True)
            Case StringTable.GetString(-943657894)
                If Me.GridActual(False) IsNot Nothing Then Call ExportarExcel(Me.GridActual(False))
            Case StringTable.GetString(-943587137)
                ' Returns to the first tab, which holds the summary grid.
                Me.TabMain.SelectedTab = Me.TabMain.TabPages(0)
            Case StringTable.GetString(-943587085)
                Call Me.Perfil.AbrirReporte(Me)
            Case "Guardar"
                Call Me.Perfil.GuardarReporte()
            Case StringTable.GetString(-943586499)
                Call Me.Perfil.GuardarComo(Me, True)
            Case StringTable.GetString(-943671854)
                If Me.GridActual(True) IsNot Nothing Then Call AbrirContenido(Me.GridActual(True))
        End Select
    End Sub

    ''' <summary>
    ''' Double-clicks on the header row (RowIndex -1) are ignored. In a detail grid the row's
    ''' content opens. Otherwise the clicked summary row's Tag is used as a Totales key and that
    ''' group's tab is selected; an empty key, such as on a sum line, does nothing.
    ''' </summary>
    Private Sub Grid_CellDoubleClick(ByVal sender As Object, _
                                  ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles GridMovements.CellDoubleClick
        If e.RowIndex < 0 Then Exit Sub
        If CByte(Me.GridActual(False).Tag) = 1 Then
            Call AbrirContenido(Me.GridActual(False))
        Else
            Dim Clave As Object = CStr(Me.GridMovements.Rows.Item(e.RowIndex).Tag)
            If Nothing IsNot Clave Then
                Dim ClaveTexto As String = CStr(Clave)
                If ClaveTexto.Length = 0 Then Exit Sub
                Me.TabMain.SelectedTab = CType(Me.Totales.Item(ClaveTexto), celTotalFiltro).Tab
            End If
        End If
    End Sub

    ''' <summary>
    ''' Attached only to group grids, in ObtenerTotal. Enter opens the selected row's content, and
    ''' SuppressKeyPress stops the grid from also moving to the next row.
    ''' </summary>
    Private Sub Grid_KeyDown(ByVal sender As Object, _
                                 ByVal e As System.Windows.Forms.KeyEventArgs)
        Select Case e.KeyCode
            Case System.Windows.Forms.Keys.Enter
                If Me.GridActual(True) IsNot Nothing Then Call AbrirContenido(Me.GridActual(True))
                e.SuppressKeyPress = True
        End Select
    End Sub

    ''' <summary>
    ''' Skipped if the form never finished loading. Profile handlers are removed before Perfil is
    ''' disposed, so no event can reach this form from a disposed profile.
    ''' </summary>
    Protected Overrides Sub BorrarPrincipal()
        If Not Cargado Then Exit Sub
        Call Me.Perfil.QuitarEventos(Me.PanelCheckGroup)
        Call Me.Perfil.QuitarEventos(Me.PanelOptionGroup)
        RemoveHandler Me.Perfil.GeneralHabilitado, AddressOf Me.GeneralHabilitado
        RemoveHandler Me.Perfil.CambiarReporte, AddressOf Me.Perfil_CambiarReporte
        RemoveHandler Me.Perfil.Modificado, AddressOf Me.Perfil_Modificado
        Me.Perfil.Dispose()

        RemoveHandler Me.lstColumnas.UnSeleccionado, AddressOf Me.lstColumnas_UnSeleccionado
        ' Also detaches the grid event handlers of every group before disposing it.
        Call Me.LimpiarTotales(True)
        Me.lstIndividual.Dispose()
        Me.lstAnio.Dispose()
        Me.lstAgrupar.Dispose()
        Me.lstLote.Dispose()
        Me.lstColumnas.Dispose()
        Me.lstMes.Dispose()
        Me.lstIndividual = Nothing
        Me.lstAnio = Nothing
        Me.lstMes = Nothing
        Me.lstAgrupar = Nothing
        Me.lstLote = Nothing
        Me.lstColumnas = Nothing

        MyBase.BorrarPrincipal()
    End Sub

    ''' <summary>
    ''' Finds the panel "pnl2" plus the command type directly in PanelMain, without searching nested
    ''' controls. It gets a position from the command bar that fits its width, then shows it above
    ''' the other controls.
    ''' </summary>
    Private Sub CommandsPrimary_BotonAplicado(ByVal Tipo As String) Handles CommandsPrimary.BotonAplicado
        Dim AplicacionControl As Windows.Forms.Control = Me.PanelMain.Controls.Find("pnl2" & Tipo, False)(0)
        AplicacionControl.Select()
        Dim mNuevaUbicacion As System.Drawing.Point
        mNuevaUbicacion = Me.CommandsPrimary.Posicion(Tipo, AplicacionControl.Width)
        If Not AplicacionControl Is Nothing Then
            AplicacionControl.Location = mNuevaUbicacion
            AplicacionControl.Show()
            AplicacionControl.BringToFront()
        End If
    End Sub

    ''' <summary>
    ''' Same as the primary handler, but the position comes from the secondary bar.
    ''' </summary>
    Private Sub CommandsSecondary_BotonAplicado(ByVal Tipo As String) Handles CommandsSecondary.BotonAplicado
        Dim AplicacionControl As Windows.Forms.Control = Me.PanelMain.Controls.Find("pnl2" & Tipo, False)(0)
        AplicacionControl.Select()
        Dim mNuevaUbicacion As System.Drawing.Point
        mNuevaUbicacion = Me.CommandsSecondary.Posicion(Tipo, AplicacionControl.Width)
        If Not AplicacionControl Is Nothing Then
            AplicacionControl.Location = mNuevaUbicacion
            AplicacionControl.Show()
            AplicacionControl.BringToFront()
        End If
    End Sub

    ''' <summary>
    ''' Escape hides all popup panels and clears both bars' last-shown marker; returning True marks
    ''' the key as handled. Other keys go to the base form.
    ''' </summary>
    Protected Overrides Function AplicacionTecla(ByVal mControl As System.Windows.Forms.Control, ByVal keydata As System.Windows.Forms.Keys) As Boolean
        Select Case keydata
            Case Keys.Escape
                Call Me.OcultarPaneles(True)
                Return True
        End Select
        Return MyBase.AplicacionTecla(mControl, keydata)
    End Function

    ''' <summary>
    ''' Hides the popup panels but keeps UltimoMostrado, unlike Escape.
    ''' </summary>
    Private Sub Comandos_OcultarTodo() Handles CommandsPrimary.OcultarTodo, CommandsSecondary.OcultarTodo
        Me.OcultarPaneles(False)
    End Sub

    ''' <summary>
    ''' With MostraraultimoControl True, both bars also forget which panel they last showed.
    ''' </summary>
    Private Sub OcultarPaneles(ByVal MostraraultimoControl As Boolean)
        Dim Ctl As System.Windows.Forms.Control
        For Each Ctl In Me.PanelMain.Controls
            If TypeOf Ctl Is System.Windows.Forms.Panel Then
                If Ctl.Name.Contains("pnl2") Then Ctl.Hide()
            End If
        Next
        If MostraraultimoControl Then
            Me.CommandsPrimary.UltimoMostrado = ""
            Me.CommandsSecondary.UltimoMostrado = ""
        End If
    End Sub

    ''' <summary>
    ''' Generates the whole report. It reads the settings, decides whether to reuse or discard the
    ''' groups, builds and runs the query, routes each row into its group, then adds sum lines and,
    ''' when needed, the combined view.
    ''' </summary>
    Private Sub GenerarReporte()
        Call Me.OcultarPaneles(True)
        Dim Fila As System.Data.DataRow
        Dim latotal As celTotalFiltro
        Dim contador As Integer
        Dim aTipoReporte As Integer

        Dim xTitulo As String
        Dim xVector() As String
        Dim TipoObjeto As DrataLor.Estructuras.dcTipoObjeto

        Dim NVacio As String

        Dim xFechaIni As Date
        Dim xFechaFin As Date
        Dim xTipo As Byte

        ' Report type 1 puts all rows in one group; values 2 to 11 pick the field used as the
        ' group key below.
        aTipoReporte = CInt(Me.Perfil.LeerValor("1", 1))

        xFechaIni = Me.DateRangeSelector.FechaIni
        xFechaFin = Me.DateRangeSelector.FechaFin
        xTipo = CByte(Me.Perfil.LeerValor("cfg003", 0))

        ' If the type, either date or the row filter changed, every group is discarded with its
        ' tab and summary rows; otherwise the existing groups are kept and only reset.
        If Not (Me.UltimoTipoReporte = aTipoReporte) Or Not (Me.UltimaFechaIni = xFechaIni) Or Not (Me.UltimaFechaFin = xFechaFin) Or Not (Me.UltimoTipo = xTipo) Then
            Call Me.LimpiarTotales(True)
        End If

        Me.UltimoTipoReporte = aTipoReporte
        Me.UltimaFechaIni = xFechaIni
        Me.UltimaFechaFin = xFechaFin
        Me.UltimoTipo = xTipo

        ' Removes the old summary sum line and resets each kept group before new rows arrive.
        Call Me.ReiniciarTotales()

        ' For grouped reports the combined group is created first, so it is marked as used and
        ' survives LimpiarTotales(False). TotalesGenerales fills it later, and AgregarTotales and
        ' TotalesGenerales skip it as a source group.
        If aTipoReporte <> 1 Then
            Call Me.ObtenerTotal(StringTable.GetString(-943586312), AppGlobals.Variables.MostrarSistema(StringTable.GetString(-943710376), 54))
        End If

        xTitulo = StringTable.GetString(-943586752)
        ' Adds a fragment for the chosen type. Types 1 and 8, and any value outside 2 to 11, add
        ' none.
        Select Case aTipoReporte
            Case 2
                xTitulo = xTitulo & StringTable.GetString(-943697091)
            Case 3
                xTitulo = xTitulo & StringTable.GetString(-943621228)
            Case 4
                xTitulo = xTitulo & StringTable.GetString(-943668478)
            Case 5
                xTitulo = xTitulo & StringTable.GetString(-943626180)
            Case 6
                xTitulo = xTitulo & StringTable.GetString(-943577021)
            Case 7
                xTitulo = xTitulo & StringTable.GetString(-943716088)
            Case 8
            Case 9
                xTitulo = xTitulo & StringTable.GetString(-943578974)
            Case 10
                xTitulo = xTitulo & StringTable.GetString(-943578935)
            Case 11
                xTitulo = xTitulo & StringTable.GetString(-943555325)
        End Select

        xTitulo = xTitulo & StringTable.GetString(-943539336)
        xTitulo = xTitulo.Replace(StringTable.GetString(-943583879), StringTable.GetString(-943586752))
        NVacio = StringTable.GetString(-943583864)
        NVacio = NVacio.Replace(StringTable.GetString(-943584167), StringTable.GetString(-943583864))
        If NVacio = StringTable.GetString(-943583864) Then NVacio = ""

        ' The query is 17 pieces joined in order: fixed fragments, each list's selected filter,
        ' the company id, and the date range embedded as quoted literals in a BETWEEN on FDFECHA.
        ' The grouping list's filter, NVacio and the title fragment come last.
        ReDim xVector(16)
        xVector(0) = StringTable.GetString(-943539340)
        xVector(1) = Me.lstTiposObjeto.FiltroSeleccionado(StringTable.GetString(-943630264))
        xVector(2) = StringTable.GetString(-943544948)
        xVector(3) = Me.lstIndividual.FiltroSeleccionado(StringTable.GetString(-943544896))
        xVector(4) = Me.lstAnio.FiltroSeleccionado(StringTable.GetString(-943544868))
        xVector(5) = Me.lstMes.FiltroSeleccionado(StringTable.GetString(-943544856))
        xVector(6) = StringTable.GetString(-943544860)
        xVector(7) = CStr(Empresa)
        xVector(8) = Me.lstLote.FiltroSeleccionado(StringTable.GetString(-943540512))
        xVector(9) = " AND FDFECHA BETWEEN '"
        ' FechaMySQL formats each end of the range for the text of the query.
        xVector(10) = AppGlobals.Functions.FechaMySQL(xFechaIni, True)
        xVector(11) = "' AND '"
        xVector(12) = AppGlobals.Functions.FechaMySQL(xFechaFin, True)
        xVector(13) = StringTable.GetString(-943584243)
        xVector(14) = Me.lstAgrupar.FiltroSeleccionado(StringTable.GetString(-943545089))
        xVector(15) = NVacio
        xVector(16) = xTitulo
        Dim mFiltro As String = String.Concat(xVector)

        ' Layout of the summary and every existing group grid stays suspended while rows are
        ' added; AplicarLayout(2) at the end resumes it.
        Call Me.AplicarLayout(1)

        ' A single-step progress bar covers the query itself.
        Call AppGlobals.Functions.IniciarProgreso(1, True, 1, Me.FindForm)
        Call AppGlobals.Functions.Avanzar()
        Call AppGlobals.Functions.MostrarMensajeAvance("Cargando movimientos")

        Using mRegistros As System.Data.DataTable = AppGlobals.Connection.Consultar(mFiltro, True)

            Call AppGlobals.Functions.TerminarProgreso()

            ' The second progress bar has one step per 200 rows, with the count truncated; for
            ' example, 1,050 rows give 5 steps, advanced at rows 200, 400, 600, 800 and 1000.
            Call AppGlobals.Functions.IniciarProgreso(1, True, CInt(Int(mRegistros.Rows.Count / 200)), Me.FindForm)
            Call AppGlobals.Functions.MostrarMensajeAvance("Procesando {valor1} de {valor2,Mostrar,Millar}")
            contador = 0
            For Each Fila In mRegistros.Rows
                contador = contador + 1
                If (contador Mod 200) = 0 Then
                    Call AppGlobals.Functions.Avanzar()
                End If
                Dim Proceso1 As Byte
                Proceso1 = 0
                ' With the row filter at 0 every row is processed; otherwise rows whose
                ' FContenidoDetalle equals 1 are skipped.
                If xTipo = 0 Then
                    Proceso1 = 1
                Else
                    If CByte(Fila("FContenidoDetalle")) <> 1 Then Proceso1 = 1
                End If
                If Proceso1 = 1 Then
                    latotal = Nothing
                    Dim lanegocio As String = ""
                    Dim laSubTipoObjeto As String
                    Dim latipoobjeto As String
                    Dim nivel34 As String
                    Dim elMovimiento As String
                    Dim elObjeto As String = ""
                    Dim id40 As String = ""
                    Dim elNodo As String = ""
                    Dim contenido As String = ""
                    Dim laUmed As String = ""
                    Dim descmoneda As String = ""
                    Dim lotema As String = ""

                    laSubTipoObjeto = AppGlobals.Variables.MostrarSubTipoObjeto(CInt(Fila(StringTable.GetString(-943577021))))
                    latipoobjeto = AppGlobals.Variables.MostrarTipoObjeto(CInt(Fila(StringTable.GetString(-943626180))))
                    nivel34 = CStr(Fila(StringTable.GetString(-943668478)))
                    elMovimiento = CStr(Fila(StringTable.GetString(-943697091)))

                    ' Some fields are passed through LicenseManager.DecodeCipherText when not
                    ' null; null fields stay as empty strings.
                    If Not Fila.IsNull(StringTable.GetString(-943578974)) Then id40 = LicenseManager.DecodeCipherText(CStr(Fila(StringTable.GetString(-943578974))))
                    If Not Fila.IsNull(StringTable.GetString(-943558096)) Then elNodo = LicenseManager.DecodeCipherText(CStr(Fila(StringTable.GetString(-943558096))))
                    If Not Fila.IsNull(StringTable.GetString(-943579036)) Then contenido = LicenseManager.DecodeCipherText(CStr(Fila(StringTable.GetString(-943579036))))
                    If Not Fila.IsNull(StringTable.GetString(-943621228)) Then lanegocio = CStr(Fila(StringTable.GetString(-943621228)))
                    If Not Fila.IsNull(StringTable.GetString(-943704707)) Then laUmed = CStr(Fila(StringTable.GetString(-943704707)))
                    ' Without an object name, the name of the row's object type is used instead.
                    If Not Fila.IsNull(StringTable.GetString(-943716088)) Then
                        elObjeto = CStr(Fila(StringTable.GetString(-943716088)))
                    Else
                        elObjeto = AppGlobals.Variables.MostrarTipoObjeto(CLng(Fila(StringTable.GetString(-943626180))))
                    End If
                    ' When that column is null the description falls back to a StringTable text,
                    ' and lotema stays empty.
                    If Not Fila.IsNull(StringTable.GetString(-943673070)) Then
                        descmoneda = LicenseManager.DecodeCipherText(CStr(Fila(StringTable.GetString(-943673070))))
                        lotema = CStr(Fila(StringTable.GetString(-943673074)))
                    Else
                        descmoneda = StringTable.GetString(-943544565)
                    End If

                    ' ObtenerTotal turns an empty key into a system text and replaces spaces with
                    ' underscores, so rows with no value in the grouping field share one group.
                    Select Case aTipoReporte
                        Case 1
                            latotal = Me.ObtenerTotal("dgc1", AppGlobals.Variables.MostrarSistema(StringTable.GetString(-943710376), 36))
                        Case 2
                            latotal = Me.ObtenerTotal(elMovimiento, elMovimiento)
                        Case 3
                            latotal = Me.ObtenerTotal(lanegocio, lanegocio)
                        Case 4
                            latotal = Me.ObtenerTotal(nivel34, nivel34)
                        Case 5
                            latotal = Me.ObtenerTotal(latipoobjeto, latipoobjeto)
                        Case 6
                            latotal = Me.ObtenerTotal(laSubTipoObjeto, laSubTipoObjeto)
                        Case 7
                            latotal = Me.ObtenerTotal(elObjeto, elObjeto)
                        Case 8
                            ' The month key is the month number followed by the year with no
                            ' separator, so month 3 of a year gives "3" followed by its four
                            ' digits; the tab shows the full month name and year.
                            latotal = Me.ObtenerTotal(CStr(CDate(Fila("Periodo")).Month) & CStr(CDate(Fila("Periodo")).Year), Format(CDate(Fila("Periodo")), "MMMM yyyy"))
                        Case 9
                            latotal = Me.ObtenerTotal(id40, id40)
                        Case 10
                            latotal = Me.ObtenerTotal(contenido, contenido)
                        Case 11
                            latotal = Me.ObtenerTotal(elNodo, elNodo)
                    End Select
                    With latotal
                        ' A new row is added by raising RowCount by one and is then filled through
                        ' the last row.
                        .Filtro.RowCount = .Filtro.RowCount + 1
                        With .Filtro.Rows(.Filtro.Rows.Count - 1).Cells
                            .Item(StringTable.GetString(-943673070)).Value = descmoneda
                            .Item(StringTable.GetString(-943673074)).Value = lotema
                            .Item(StringTable.GetString(-943550012)).Value = Fila(StringTable.GetString(-943550012))
                            .Item(StringTable.GetString(-943697091)).Value = elMovimiento
                            .Item(StringTable.GetString(-943697091)).Tag = CLng(Fila(StringTable.GetString(-943667967)))
                            .Item(StringTable.GetString(-943705571)).Value = Fila(StringTable.GetString(-943705571))
                            .Item(StringTable.GetString(-943705962)).Value = Fila("Periodo")
                            .Item(StringTable.GetString(-943705958)).Value = CStr(Fila(StringTable.GetString(-943705970))) & _
                                                              Format(Fila(StringTable.GetString(-943705958)), StringTable.GetString(-943679834)) & _
                                                              CStr(IIf(CByte(Fila("FContenidoDetalle")) = 1, StringTable.GetString(-943577056), ""))
                            .Item(StringTable.GetString(-943705958)).Tag = Fila(StringTable.GetString(-943577027))
                            .Item(StringTable.GetString(-943577021)).Value = laSubTipoObjeto
                            .Item(StringTable.GetString(-943626180)).Value = latipoobjeto
                            .Item(StringTable.GetString(-943668478)).Value = nivel34
                            .Item(StringTable.GetString(-943716088)).Value = elObjeto
                            .Item(StringTable.GetString(-943716088)).Tag = Fila(StringTable.GetString(-943626180))
                            .Item(StringTable.GetString(-943704707)).Value = laUmed

                            ' The direction column decides the sign. For entries (1) the quantity
                            ' goes in one column and the price stays positive; for exits (2) the
                            ' quantity goes in another column and the price is negated. The amount
                            ' cell is then price times quantity, so an exit of 4 at 2.50 shows a
                            ' price of -2.50 and an amount of -10. For any other direction the
                            ' price cell is left empty, and CDec of Nothing gives 0, so the amount
                            ' is 0.
                            Select Case CByte(Fila(StringTable.GetString(-943714845)))
                                Case 1
                                    'Entradas
                                    .Item(StringTable.GetString(-943544547)).Value = CDec(Fila(StringTable.GetString(-943718184)))
                                    .Item(StringTable.GetString(-943678907)).Value = Fila(StringTable.GetString(-943715989))
                                Case 2
                                    'Salidas
                                    .Item(StringTable.GetString(-943544541)).Value = CDec(Fila(StringTable.GetString(-943718184)))
                                    .Item(StringTable.GetString(-943678907)).Value = -CDec(Fila(StringTable.GetString(-943715989)))
                            End Select
                            .Item(StringTable.GetString(-943711212)).Value = CDec(.Item(StringTable.GetString(-943678907)).Value) * CDec(Fila(StringTable.GetString(-943718184)))
                            .Item(StringTable.GetString(-943681066)).Tag = 1
                            TipoObjeto = CType(Fila(StringTable.GetString(-943626180)), DrataLor.Estructuras.dcTipoObjeto)
                            ' For object types 210, 205 and 219 three extra columns are filled.
                            ' For 401 to 403, id40 goes into the column that otherwise holds the
                            ' node.
                            If TipoObjeto = 210 OrElse TipoObjeto = 205 OrElse TipoObjeto = 219 Then
                                .Item(StringTable.GetString(-943578974)).Value = id40
                                .Item(StringTable.GetString(-943555325)).Value = elNodo
                                .Item(StringTable.GetString(-943578935)).Value = contenido
                            ElseIf TipoObjeto = 401 OrElse TipoObjeto = 402 OrElse TipoObjeto = 403 Then
                                .Item(StringTable.GetString(-943555325)).Value = id40
                            End If
                        End With
                        ' Linea is the group's row in the summary grid. Entry and exit quantities
                        ' add to separate columns, and dgc4 adds price times quantity for entries
                        ' and subtracts it for exits. For example, an entry of 10 at 3 and an exit
                        ' of 4 at 2.50 leave dgc4 at 20.
                        With .Linea.Cells
                            Select Case CByte(Fila(StringTable.GetString(-943714845)))
                                Case 1
                                    'Entradas
                                    .Item(StringTable.GetString(-943544547)).Value = CDec(.Item(StringTable.GetString(-943544547)).Value) + CDec(Fila(StringTable.GetString(-943718184)))
                                Case 2
                                    'Salidas
                                    .Item(StringTable.GetString(-943544541)).Value = CDec(.Item(StringTable.GetString(-943544541)).Value) + CDec(Fila(StringTable.GetString(-943718184)))
                            End Select
                            'Importes
                            Select Case CByte(Fila(StringTable.GetString(-943714845)))
                                Case 1
                                    'Entradas
                                    .Item("dgc4").Value = CDec(.Item("dgc4").Value) + (CDec(Fila(StringTable.GetString(-943715989))) * CDec(Fila(StringTable.GetString(-943718184))))
                                Case 2
                                    'Salidas
                                    .Item("dgc4").Value = CDec(.Item("dgc4").Value) - (CDec(Fila(StringTable.GetString(-943715989))) * CDec(Fila(StringTable.GetString(-943718184))))
                            End Select
                        End With
                        ' The row Tag is set to a numeric id taken from the record.
                        .Filtro.Rows(.Filtro.RowCount - 1).Tag = CLng(Fila(StringTable.GetString(-943717056)))
                    End With
                End If
            Next
            Call AppGlobals.Functions.TerminarProgreso()
        End Using

        ' Groups whose Revisado flag is still False are removed; ObtenerTotal sets it to True for
        ' each group used in this run.
        Call Me.LimpiarTotales(False)
        Call Me.AgregarTotales()
        ' Only grouped reports build the combined view, since type 1 has a single group.
        If aTipoReporte <> 1 Then Call Me.TotalesGenerales()
        Call Me.AplicarLayout(2)
    End Sub

    ''' <summary>
    ''' Reads the id from the current row's "P9" column; 0 means nothing to open. Navegar is passed
    ''' as the callback so the opened form can step through the grid's rows.
    ''' </summary>
    Private Sub AbrirIdentificador(ByVal obj As System.Windows.Forms.DataGridView)
        Dim identificador As Long = AppGlobals.Functions.ItemID(obj, "P9")
        If identificador = 0 Then Exit Sub

        Call AppGlobals.OpenFormByName(StringTable.GetString(-943669363), Me.Empresa, identificador, 5, 0, 0, 0, dcTipoObjeto.Ninguno, Nothing, Nothing, Nothing, AddressOf Me.Navegar, False, 0, 0, 0)
    End Sub

    ''' <summary>
    ''' Looks up the content's type and parent node in contenidos and opens the matching form. Types
    ''' 210 and 205 open with Cliente as owner, 303 and 304 with Proveedor, and 401 to 403 with
    ''' Ninguno; any other type opens nothing.
    ''' </summary>
    Private Sub AbrirContenido(ByVal obj As System.Windows.Forms.DataGridView)
        Dim Db As DataTable
        Dim r As DataRow
        Dim idContenido As Long = AppGlobals.Functions.ItemID(obj, StringTable.GetString(-943706135))
        If idContenido = 0 Then Exit Sub

        Db = AppGlobals.Connection.Consultar("SELECT FiNivel34, NavFicha34, FiNivel40, NavFicha40 FROM contenidos WHERE FiNomCon = " & CStr(idContenido), True)
        Dim Tipo As DrataLor.Estructuras.dcTipoObjeto
        Dim NodoPadre As Long
        Dim ObjetoPropietario As Long
        Using Db
            r = Db.Rows(0)
            With r
                Tipo = CType(.Item("NAVFICHA40"), DrataLor.Estructuras.dcTipoObjeto)
                NodoPadre = CLng(.Item("FINIVEL40"))
                ObjetoPropietario = CLng(.Item("FINIVEL34"))
            End With
            r = Nothing
        End Using

        Select Case Tipo
            Case 210
                Call AppGlobals.OpenFormByName(StringTable.GetString(-943663119), Me.Empresa, idContenido, Tipo, 0, NodoPadre, 0, dcTipoObjeto.Cliente, Nothing, Nothing, Nothing, AddressOf Me.Navegar, False, 0, 0, 0)
            Case 205
                Call AppGlobals.OpenFormByName(StringTable.GetString(-943663459), Me.Empresa, idContenido, Tipo, 0, NodoPadre, 0, dcTipoObjeto.Cliente, Nothing, Nothing, Nothing, AddressOf Me.Navegar, False, 0, 0, 0)
            Case 303
                Call AppGlobals.OpenFormByName(StringTable.GetString(-943664848), Me.Empresa, idContenido, Tipo, 0, NodoPadre, 0, dcTipoObjeto.Proveedor, Nothing, Nothing, Nothing, AddressOf Me.Navegar, False, 0, 0, 0)
            Case 304
                Call AppGlobals.OpenFormByName(StringTable.GetString(-943664827), Me.Empresa, idContenido, Tipo, 0, NodoPadre, 0, dcTipoObjeto.Proveedor, Nothing, Nothing, Nothing, AddressOf Me.Navegar, False, 0, 0, 0)
            Case 401
                Call AppGlobals.OpenFormByName(StringTable.GetString(-943661954), Me.Empresa, idContenido, Tipo, 0, NodoPadre, 0, dcTipoObjeto.Ninguno, Nothing, Nothing, Nothing, AddressOf Me.Navegar, False, 0, 0, 0)
            Case 402
                Call AppGlobals.OpenFormByName(StringTable.GetString(-943661950), Me.Empresa, idContenido, Tipo, 0, NodoPadre, 0, dcTipoObjeto.Ninguno, Nothing, Nothing, Nothing, AddressOf Me.Navegar, False, 0, 0, 0)
            Case 403
                Call AppGlobals.OpenFormByName(StringTable.GetString(-943661929), Me.Empresa, idContenido, Tipo, 0, NodoPadre, 0, dcTipoObjeto.Ninguno, Nothing, Nothing, Nothing, AddressOf Me.Navegar, False, 0, 0, 0)
        End Select

    End Sub

    ''' <summary>
    ''' Callback from the opened form: 1 steps to the previous row and 2 to the next. pCancelar
    ''' stays True when there is no detail grid, no selected row, or the step would leave the grid,
    ''' as with row 0 and button 1. Any other button reopens the same row.
    ''' </summary>
    Private Sub Navegar(ByVal pBoton As Byte, ByRef pCancelar As Boolean)
        pCancelar = True
        Dim dgc As DataGridView = Me.GridActual(True)
        If dgc Is Nothing Then Exit Sub

        If dgc.SelectedRows.Count = 0 Then Exit Sub

        Dim Fila As Integer
        Fila = dgc.SelectedRows.Item(0).Index()
        Select Case pBoton
            Case 1
                If Fila - 1 < 0 Then Exit Sub
                Fila = Fila - 1
            Case 2
                If Fila + 1 > dgc.RowCount - 1 Then Exit Sub
                Fila = Fila + 1
        End Select
        dgc.SelectedRows.Item(0).Selected = False
        dgc.Rows.Item(Fila).Selected = True
        Call Me.AbrirIdentificador(dgc)

        pCancelar = False
    End Sub

    ''' <summary>
    ''' Collection indexes start at 1, and removing an item shifts the later ones down, so the index
    ''' is stepped back after each removal. With aTodo True every group goes and the summary rows
    ''' are cleared; with False only groups not marked Revisado are removed.
    ''' </summary>
    Private Sub LimpiarTotales(ByVal aTodo As Boolean)
        Dim atotal As celTotalFiltro
        Dim varI As Integer

        varI = 1

        While varI <= Me.Totales.Count
            atotal = CType(Me.Totales.Item(varI), celTotalFiltro)
            If atotal.Revisado = False Or aTodo Then
                RemoveHandler atotal.Filtro.CellDoubleClick, AddressOf Me.Grid_CellDoubleClick
                RemoveHandler atotal.Filtro.KeyDown, AddressOf Me.Grid_KeyDown
                Call atotal.Dispose()
                Me.Totales.Remove(varI)
                varI = varI - 1
            End If
            varI = varI + 1
        End While
        If aTodo Then
            Me.Totales.Clear()
            Me.GridMovements.Rows.Clear()
        End If
        Call AppGlobals.Functions.LimpiarMemoria()
    End Sub


    ''' <summary>
    ''' Returns the group for a key, creating it with its tab and grid on first use. Empty keys and
    ''' descriptions become a system text, and spaces in the key become underscores, so "Almacen
    ''' Central" is stored as "Almacen_Central".
    ''' </summary>
    Private Function ObtenerTotal(ByVal Clave As String, ByVal Descripcion As String) As celTotalFiltro
        If Clave.Length = 0 Then Clave = AppGlobals.Variables.MostrarSistema(StringTable.GetString(-943710376), 40)
        If Descripcion.Length = 0 Then Descripcion = AppGlobals.Variables.MostrarSistema(StringTable.GetString(-943710376), 40)
        Clave = Clave.Replace(" "c, "_"c)
        Dim celTotal As celTotalFiltro
        If Not Me.Totales.Contains(Clave.Replace(" "c, "_"c)) Then
            celTotal = New celTotalFiltro(Me.TabMain, Me.GridMovements, Clave, Descripcion, -1)
            With celTotal
                .Filtro.Name = "dgvgrupo"
                ' Adds 19 columns. Their order sets the column indexes that lstColumnas stores and
                ' that lstColumnas_UnSeleccionado uses, so reordering them changes which column
                ' each list item controls.
                Call AppGlobals.AddGridColumn(Nombre, .Filtro, "P2", 19, 80, DataGridViewContentAlignment.NotSet, CType(2, tvTipoCampo), 0, "")
                Call AppGlobals.AddGridColumn(Nombre, .Filtro, "P8", 20, 200, DataGridViewContentAlignment.NotSet, CType(2, tvTipoCampo), 0, "")
                Call AppGlobals.AddGridColumn(Nombre, .Filtro, "P7", 11, 120, DataGridViewContentAlignment.NotSet, CType(2, tvTipoCampo), 0, "")
                Call AppGlobals.AddGridColumn(Nombre, .Filtro, StringTable.GetString(-943706135), 3, 80, DataGridViewContentAlignment.NotSet, CType(2, tvTipoCampo), 0, "")
                Call AppGlobals.AddGridColumn(Nombre, .Filtro, "P5", 9, 120, DataGridViewContentAlignment.MiddleCenter, CType(13, tvTipoCampo), 0, "")
                Call AppGlobals.AddGridColumn(Nombre, .Filtro, "P10", 10, 120, DataGridViewContentAlignment.NotSet, CType(2, tvTipoCampo), 0, "")
                Call AppGlobals.AddGridColumn(Nombre, .Filtro, "Nivel de Negocio", 12, 120, DataGridViewContentAlignment.NotSet, CType(2, tvTipoCampo), 0, "")
                Call AppGlobals.AddGridColumn(Nombre, .Filtro, "P9", 1, 150, DataGridViewContentAlignment.NotSet, CType(2, tvTipoCampo), 0, "")
                Call AppGlobals.AddGridColumn(Nombre, .Filtro, "P1", 2, 300, DataGridViewContentAlignment.NotSet, CType(2, tvTipoCampo), 0, "")
                Call AppGlobals.AddGridColumn(Nombre, .Filtro, "UM", 21, 60, DataGridViewContentAlignment.NotSet, CType(2, tvTipoCampo), 0, "")
                Call AppGlobals.AddGridColumn(Nombre, .Filtro, StringTable.GetString(-943669230), 7, 80, DataGridViewContentAlignment.BottomCenter, CType(2, tvTipoCampo), 0, "")
                Call AppGlobals.AddGridColumn(Nombre, .Filtro, "dgc2", 16, 80, DataGridViewContentAlignment.MiddleRight, CType(6, tvTipoCampo), Me._datosEmpresa.DecimalCantidades, "")
                Call AppGlobals.AddGridColumn(Nombre, .Filtro, "dgc3", 17, 80, DataGridViewContentAlignment.MiddleRight, CType(6, tvTipoCampo), Me._datosEmpresa.DecimalCantidades, "")
                Call AppGlobals.AddGridColumn(Nombre, .Filtro, StringTable.GetString(-943681066), 5, 100, DataGridViewContentAlignment.MiddleRight, CType(6, tvTipoCampo), Me._datosEmpresa.DecimalCostosCompra, "")
                Call AppGlobals.AddGridColumn(Nombre, .Filtro, "dgc4", 6, 100, DataGridViewContentAlignment.MiddleRight, CType(6, tvTipoCampo), Me._datosEmpresa.DecimalImportesCompra, "")
                Call AppGlobals.AddGridColumn(Nombre, .Filtro, StringTable.GetString(-943692287), 18, 150, DataGridViewContentAlignment.BottomLeft, CType(2, tvTipoCampo), 0, "")
                Call AppGlobals.AddGridColumn(Nombre, .Filtro, StringTable.GetString(-943579069), 13, 150, DataGridViewContentAlignment.NotSet, CType(2, tvTipoCampo), 0, "")
                Call AppGlobals.AddGridColumn(Nombre, .Filtro, StringTable.GetString(-943558096), 15, 150, DataGridViewContentAlignment.NotSet, CType(2, tvTipoCampo), 0, "")
                Call AppGlobals.AddGridColumn(Nombre, .Filtro, StringTable.GetString(-943579036), 14, 150, DataGridViewContentAlignment.NotSet, CType(2, tvTipoCampo), 0, "")
                ' The grid takes the group key as its name once the columns are added.
                .Filtro.Name = Clave
                AddHandler .Filtro.CellDoubleClick, AddressOf Me.Grid_CellDoubleClick
                AddHandler .Filtro.KeyDown, AddressOf Me.Grid_KeyDown
                ' Columns whose Tag is -1 are always hidden. Each column listed in lstColumnas is
                ' visible only if its item is checked and its Tag is above -1.
                For Each dgcol As System.Windows.Forms.DataGridViewColumn In .Filtro.Columns
                    If CInt(dgcol.Tag) = -1 Then dgcol.Visible = False
                Next
                Dim li As System.Windows.Forms.ListViewItem
                For Each li In Me.lstColumnas.Lista.Items
                    .Filtro.Columns(CInt(li.Tag)).Visible = (li.Checked And CInt(.Filtro.Columns(CInt(li.Tag)).Tag) > -1)
                Next
            End With
            Me.Totales.Add(celTotal, Clave)
        Else
            celTotal = CType(Me.Totales.Item(Clave), celTotalFiltro)
        End If
        ' Marks the group as used in this run, so LimpiarTotales(False) keeps it.
        celTotal.Revisado = True
        Return celTotal
    End Function

    ''' <summary>
    ''' Uses the first control on the selected tab as its grid; a tab with no controls gives
    ''' Nothing. A Tag of 1 marks a detail grid, and CByte of an empty Tag gives 0. With NoExportar
    ''' True only detail grids are returned; with False any grid is.
    ''' </summary>
    Private Function GridActual(ByVal NoExportar As Boolean) As System.Windows.Forms.DataGridView
        If Me.TabMain.SelectedTab.Controls.Count = 0 Then Return Nothing
        Dim Obj As System.Windows.Forms.Control = Me.TabMain.SelectedTab.Controls.Item(0)
        If CByte(CType(Obj, DataGridView).Tag) = 1 Or Not NoExportar Then
            Return CType(Obj, DataGridView)
        Else
            Return Nothing
        End If
    End Function

    ''' <summary>
    ''' Accion 1 suspends layout on the summary grid and every group grid; any other value resumes
    ''' it.
    ''' </summary>
    Private Sub AplicarLayout(ByVal Accion As Byte)
        'accion=1 suspenderlayout
        'accion=2 resumelayout
        Dim latotal As celTotalFiltro
        If Accion = 1 Then
            Me.GridMovements.SuspendLayout()
        Else
            Me.GridMovements.ResumeLayout()
        End If

        For Each latotal In Me.Totales
            If Accion = 1 Then
                latotal.Filtro.SuspendLayout()
            Else
                latotal.Filtro.ResumeLayout()
            End If
        Next

    End Sub

    ''' <summary>
    ''' The summary gets a sum line labelled in dgc1 with totals of dgc2 to dgc4. Each group except
    ''' the combined one gets a sum line labelled in P1 over the same columns. GenerarReporte adds
    ''' these after all rows are loaded.
    ''' </summary>
    Private Sub AgregarTotales()
        Dim latotal As celTotalFiltro

        Call AppGlobals.Functions.AgregarLineaSuma(Me.GridMovements, "dgc1", Me._datosEmpresa.DecimalImportesVenta)
        Dim columnasSuma(2) As String
        columnasSuma(0) = "dgc2"
        columnasSuma(1) = "dgc3"
        columnasSuma(2) = "dgc4"
        Call AppGlobals.Functions.ProcesarColumnaSuma(Me.GridMovements, columnasSuma, Me.GridMovements.RowCount - 1, "dgc1", 0, Nothing)

        For Each latotal In Me.Totales
            If Not latotal.NombreFiltro = StringTable.GetString(-943586312) Then
                Call AppGlobals.Functions.AgregarLineaSuma(latotal.Filtro, "P1", Me._datosEmpresa.DecimalImportesVenta)
                ReDim columnasSuma(2)
                columnasSuma(0) = "dgc2"
                columnasSuma(1) = "dgc3"
                columnasSuma(2) = "dgc4"
                Call AppGlobals.Functions.ProcesarColumnaSuma(latotal.Filtro, columnasSuma, latotal.Filtro.RowCount - 1, StringTable.GetString(-943681066), 0, Nothing)
            End If
        Next

    End Sub

    ''' <summary>
    ''' The title joins the report name, the form caption, the date range and the tab text of the
    ''' grid's parent. The printer is disposed in Finally even if printing throws.
    ''' </summary>
    Private Sub ExportarExcel(ByVal Fila As System.Windows.Forms.DataGridView)
        Dim OtrasColumnas As String()
        Dim NombreExcel As GridPrinter
        Dim mColSuma(0) As String
        mColSuma(0) = "P1"
        ReDim OtrasColumnas(-1)
        Dim Titulo As String
        Titulo = Me.Perfil.NombreReporte & StringTable.GetString(-943718069) & Me.Text & StringTable.GetString(-943584916) & Me.DateRangeSelector.RangoFecha & StringTable.GetString(-943711179) & Fila.Parent.Text

        NombreExcel = New GridPrinter(Fila, Titulo, Me.Empresa, True, mColSuma, OtrasColumnas, False)
        Try
            Call NombreExcel.PrintOrPreview(AddressOf Me.GeneralHabilitado, Me)
        Finally
            NombreExcel.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Drops the summary's last row, which is the sum line from the previous run; an empty summary
    ''' is left as it is. Each group is then reset.
    ''' </summary>
    Private Sub ReiniciarTotales()
        Dim atotal As celTotalFiltro

        If Me.GridMovements.RowCount > 0 Then Me.GridMovements.RowCount = Me.GridMovements.RowCount - 1
        For Each atotal In Me.Totales
            atotal.Reiniciar()
        Next

    End Sub

    ''' <summary>
    ''' With Asig False the same form switches report: the header name is refreshed, the controls
    ''' are reloaded, and the report runs if it has a name. With Asig True a new instance opens with
    ''' -nuevo as its index, which CargarControles negates back when loading the profile.
    ''' </summary>
    Private Sub Perfil_CambiarReporte(ByVal Asig As Boolean, ByVal nuevo As Long)
        If Not Asig Then
            Call AppGlobals.SetPanelValue(Me.ObtenerPanelCabecera().Controls.Item(StringTable.GetString(-943674371)), StringTable.GetString(-943628425), Me.Perfil.NombreReporte, 0)

            Call Me.ActualizarControles()
            If Me.Perfil.NombreReporte <> "" Then
                Call Me.GenerarReporte()
            End If
        Else
            Call AppGlobals.OpenFormByName("frm_rMovimientos", Me.Empresa, -nuevo, 0, 0, 0, 0, dcTipoObjeto.Ninguno, Nothing, Nothing, Nothing, Nothing, False, 0, 0, 0)
        End If
    End Sub

    ''' <summary>
    ''' Guardar is enabled only while the profile reports unsaved changes.
    ''' </summary>
    Private Sub Perfil_Modificado(ByVal Habilitado As Boolean)
        Call AppGlobals.Functions.BotonEnabled(Me.ToolStripMain, "Guardar", Habilitado)
    End Sub

    ''' <summary>
    ''' Gives the search box the current tab's grid and the main toolbar.
    ''' </summary>
    Private Sub SearchBox_Buscar(ByRef Lista As System.Windows.Forms.DataGridView, ByRef Barra As System.Windows.Forms.ToolStrip) Handles SearchBox.Buscar
        Lista = GridActual(False)
        Barra = Me.ToolStripMain
    End Sub

    ''' <summary>
    ''' Focuses the tab's grid and clears the search. Setting the scrollbars to none and back to
    ''' both forces them to redraw. The first visible cell of the selected row is then scrolled into
    ''' view.
    ''' </summary>
    Private Sub TabMain_Click(ByVal sender As Object, ByVal e As EventArgs) Handles TabMain.Click
        Call AppGlobals.Functions.DarFoco(Me.TabMain.SelectedTab.Controls.Item(0), False)
        Call Me.SearchBox.Borrar("")
        Call Me.SearchBox.MostrarTodo(GridActual(False))
        With Me.GridActual(False)
            .ScrollBars = ScrollBars.None
            .ScrollBars = ScrollBars.Both
        End With

        Dim dgv As Windows.Forms.DataGridView = GridActual(False)
        If dgv.SelectedRows.Count > 0 Then
            Dim indiceColumna As Integer
            For indiceColumna = 0 To dgv.ColumnCount - 1
                If dgv.SelectedRows.Item(0).Cells.Item(indiceColumna).Visible Then
                    dgv.FirstDisplayedCell = dgv.SelectedRows.Item(0).Cells.Item(indiceColumna)
                    Exit For
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Only acts for the list whose control name matches the column list. cmd is the column index
    ''' stored when the list was filled, and the change applies to every group grid, including the
    ''' combined one.
    ''' </summary>
    Private Sub lstColumnas_UnSeleccionado(ByVal snd As ocxListaComando, ByVal cmd As Long, ByVal Seleccionado As Boolean, ByVal Info As String)
        Select Case CType(snd, Windows.Forms.Control).Name
            Case StringTable.GetString(-943586388)
                Dim latotal As celTotalFiltro
                For Each latotal In Me.Totales
                    With latotal.Filtro.Columns.Item(CInt(cmd))
                        If .Visible <> Seleccionado Then
                            .Visible = Seleccionado
                        End If
                    End With
                Next
        End Select
    End Sub

    ''' <summary>
    ''' Fills the combined group with every other group in turn. Each group gets a bold header row
    ''' with its tab text, then copies of its rows with their tags (the last, sum-line row also
    ''' keeps its cell styles), then a blank row. For example, groups with 3 and 2 data rows, plus
    ''' their sum lines, produce 11 rows before the final sum line. The progress total counts data
    ''' rows only, 5 in that example.
    ''' </summary>
    Private Sub TotalesGenerales()
        Dim filGrupoTotal As Integer

        filGrupoTotal = 0

        Dim latotal As celTotalFiltro
        For Each latotal In Me.Totales
            If Not latotal.NombreFiltro = StringTable.GetString(-943586312) Then
                filGrupoTotal = filGrupoTotal + (latotal.Filtro.RowCount - 1)
            End If
        Next

        Dim Fterminado As Image = AppGlobals.Functions.IconosEstado.Images(StringTable.GetString(-943584922))

        Dim NSegundoRegistro As Integer
        Dim nsStlGrupo As New DataGridViewCellStyle
        Dim nsStlTotales As New DataGridViewCellStyle
        With nsStlGrupo
            .Font = New System.Drawing.Font(Me.GridMovements.ColumnHeadersDefaultCellStyle.Font, System.Drawing.FontStyle.Bold)
            .BackColor = AppGlobals.ColorPalette.FondoPrincipal
            .ForeColor = AppGlobals.ColorPalette.TextoPrincipal
            .SelectionBackColor = AppGlobals.ColorPalette.FondoPrincipal
            .SelectionForeColor = AppGlobals.ColorPalette.TextoPrincipal
        End With

        With nsStlTotales
            .Font = New System.Drawing.Font(Me.GridMovements.ColumnHeadersDefaultCellStyle.Font, System.Drawing.FontStyle.Bold)
        End With
        Call AppGlobals.Functions.IniciarProgreso(1, True, filGrupoTotal, Me.FindForm)

        Dim lastotal As celTotalFiltro
        ' The combined group already exists from GenerarReporte; this call only fetches it.
        lastotal = Me.ObtenerTotal(StringTable.GetString(-943586312), AppGlobals.Variables.MostrarSistema(StringTable.GetString(-943710376), 54))

        'Totales por objeto
        NSegundoRegistro = -1
        For Each latotal In Me.Totales
            If Not latotal.NombreFiltro = StringTable.GetString(-943586312) Then
                NSegundoRegistro = NSegundoRegistro + 1
                ' RowCount is raised before each header row is written, because rows are addressed
                ' by index.
                lastotal.Filtro.RowCount = NSegundoRegistro + 1
                lastotal.Filtro.Rows(NSegundoRegistro).DefaultCellStyle = nsStlGrupo

                With lastotal.Filtro.Rows(NSegundoRegistro).Cells

                    For varJ As Integer = 0 To latotal.Filtro.ColumnCount - 1
                        .Item(varJ).Style = nsStlGrupo
                        .Item(varJ).Value = ""
                    Next

                    .Item(StringTable.GetString(-943705571)).Value = latotal.Tab.Text
                End With

                ' Makes room for all of the source group's rows, including its sum line, in one
                ' step.
                lastotal.Filtro.RowCount = lastotal.Filtro.RowCount + latotal.Filtro.RowCount

                For Each Linea As DataGridViewRow In latotal.Filtro.Rows
                    Call AppGlobals.Functions.Avanzar()
                    NSegundoRegistro = NSegundoRegistro + 1
                    With lastotal.Filtro.Rows(NSegundoRegistro)
                        .Tag = Linea.Tag
                        For cncCol As Integer = 0 To Linea.Cells.Count - 1
                            .Cells(cncCol).Value = Linea.Cells(cncCol).Value
                            .Cells(cncCol).Tag = Linea.Cells(cncCol).Tag
                        Next
                        If Linea.Index = latotal.Filtro.RowCount - 1 Then
                            For cncCol As Integer = 0 To Linea.Cells.Count - 1
                                .Cells(cncCol).Style = Linea.Cells(cncCol).Style
                            Next
                        End If
                    End With
                Next
                'totales
                NSegundoRegistro = NSegundoRegistro + 1
                ' Adds the blank row that separates one group from the next.
                lastotal.Filtro.RowCount = NSegundoRegistro + 1
                With lastotal.Filtro.Rows(NSegundoRegistro).Cells
                End With
            End If
        Next

        ' The combined grid's sum line uses the group header style. Its totals of dgc2 to dgc4 are
        ' labelled in the same column as the group sums, and filGrupoTotal is passed to
        ' ProcesarColumnaSuma.
        Call AppGlobals.Functions.AgregarLineaSuma(lastotal.Filtro, "P1", Me._datosEmpresa.DecimalImportesVenta, nsStlGrupo)
        Dim columnasSuma(2) As String
        columnasSuma(0) = "dgc2"
        columnasSuma(1) = "dgc3"
        columnasSuma(2) = "dgc4"
        Call AppGlobals.Functions.ProcesarColumnaSuma(lastotal.Filtro, columnasSuma, lastotal.Filtro.RowCount - 1, StringTable.GetString(-943681066), filGrupoTotal, Nothing)

        Call AppGlobals.Functions.TerminarProgreso()

    End Sub

    ''' <summary>
    ''' Closing is cancelled when the profile does not confirm. An unnamed report is handed to
    ''' GuardarReporte before the base closing logic runs.
    ''' </summary>
    Protected Overrides Sub frmDatos_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs)
        If Not Me.Perfil.ConfirmarReporte() Then
            e.Cancel = True
            Exit Sub
        End If
        If Me.Perfil.NombreReporte.Length = 0 Then
            Call Me.Perfil.GuardarReporte()
        End If

        MyBase.frmDatos_FormClosing(sender, e)
    End Sub

End Class
