' Builds a log (bitácora) report: the user picks a date range, objects, log types and visible
' columns, and Consultar queries the log and spreads the result rows into group tabs. Each tab is
' a celTotalFiltro with its own grid, kept in mFiltros under its group key, while GridRecords
' holds one count line per group. The grouping comes from the report profile's "MostrarTipo"
' value, and the same mPerfilReporte supplies the report name, list selections and save state.
' Cargar must run first: CargarOpciones(0) creates the profile, lists and columns that every later
' method reads. BorrarPrincipal undoes the handlers it added.
Imports DrataLor.Estructuras

Partial Public Class frm_rBitacora
    Inherits frmDatos

    Private mListaObjetos As DrataLor.ocxListaComando 'Objetos
    Private mListaColumnas As DrataLor.ocxListaComando 'Columnas
    Private mListaTipos As DrataLor.ocxListaComando 'Tipos de bitácora
    ''' <summary>
    ''' Group tabs keyed by group name with spaces turned into underscores; a VB Collection, so it
    ''' is indexed from 1 and its keys ignore case ("Abc" and "ABC" land in one group).
    ''' </summary>
    Private mFiltros As Collection
    ''' <summary>
    ''' Grouping and dates used by the previous Consultar, kept so the next call can compare against
    ''' them.
    ''' </summary>
    Private mAgrupacionAnterior As Integer
    Private mFechaIniAnterior As Date
    Private mFechaFinAnterior As Date
    ''' <summary>
    ''' Report profile created in CargarOpciones; Cargar, MostrarConfiguracion and Consultar all
    ''' read it, so none of them can run before CargarOpciones(0).
    ''' </summary>
    Private mPerfilReporte As DrataLor.frmPerfilreporte
    ''' <summary>
    ''' Report code handed to mPerfilReporte.Cargar.
    ''' </summary>
    Private mCodigoReporte As String = "4060"
    ''' <summary>
    ''' Taken from Opcion4; 0 lets the "4085" object list pick one entry, any other value allows
    ''' several, and 1 also limits that list to the current user.
    ''' </summary>
    Private mModo As Byte = 0

    Public Overrides Sub Cargar(mIndice As Long, mEmpresa As Long, Opcion1 As Long, Opcion2 As Long, Opcion3 As Long, Opcion4 As Long, mTipoObjetoPropietario As DrataLor.Estructuras.dcTipoObjeto, mLineaFlujoTrabajo As DrataLor.clsLineaFlujoTrabajo)
        ' The base load runs first; mModo must be set before CargarOpciones because that method
        ' reads it when creating the object list and loading the profile.
        MyBase.Cargar(mIndice, mEmpresa, Opcion1, Opcion2, Opcion3, Opcion4, mTipoObjetoPropietario, mLineaFlujoTrabajo)
        ' Opcion4 is a Long narrowed to Byte, so a value outside 0..255 raises an
        ' OverflowException here.
        mModo = Opcion4
        Me.CargarOpciones(0)
        Me.TerminarCarga(False)
        Me.ObtenerPanelCabecera().Height = 65
        AppGlobals.BuildSidebarPanel(Me.ObtenerPanelCabecera(), 1)
        ' Shows the report name in the header panel; this needs mPerfilReporte, which exists only
        ' after CargarOpciones(0) above.
        AppGlobals.SetPanelValue(Me.ObtenerPanelCabecera().Controls.Item(StringDecoder.GetString(-943674371)), StringDecoder.GetString(-943628425), Me.mPerfilReporte.NombreReporte, 0)
        Me.OcultarConfig()
    End Sub

    Public Overrides ReadOnly Property Nombre() As String
        Get
            Return "frm_rBitacora"
        End Get
    End Property

    Protected Overrides Sub FichaClick(ByVal mBoton As String, ByVal IndiceContenido As Long, ByRef Cancelar As Boolean)
        ' Only content index 1 moves focus: to the grid of the selected tab, or to GridRecords
        ' when that tab has no grid.
        Select Case IndiceContenido
            Case 1
                AppGlobals.Functions.DarFoco(If(Me.ListaActual(False) Is Nothing, Me.GridRecords, Me.ListaActual(False)), False)

        End Select
        If Me.GuardarVisible = False Then
            Me.MostrarGuardar(True)
        End If

        MyBase.FichaClick(mBoton, IndiceContenido, Cancelar)
    End Sub

    ''' <summary>
    ''' Only option 0 does anything; it builds the toolbar, the configuration panels, the profile,
    ''' the command lists and the grid columns in that order.
    ''' </summary>
    Private Sub CargarOpciones(ByVal mOpcion As Long)
        Select Case mOpcion
            Case 0

                Dim mFichas As objFichas.Fichas = Me.ObtenerFichas()
                AppGlobals.AddToolStripButtonFor(Me.Nombre, mFichas, "Línea", 1, "Línea", String.Empty, 1, Nothing, Nothing, 1)
                Me.EstablecerFichas(mFichas)

                ' Buttons are added only while the strip is empty, so a repeated call does not
                ' duplicate them.
                If Me.ToolStripMain.Items.Count = 0 Then
                    AppGlobals.AddToolStripSeparator(Me.ToolStripMain, "Barra de botones", String.Empty)
                    AppGlobals.AddToolStripButton(String.Empty, Me.ToolStripMain, "btnVistaPrevia", 33, "btnVistaPrevia", String.Empty, 0, AddressOf BarraBotonClick, String.Empty, 1)
                    AppGlobals.AddToolStripButton(Me.Nombre, Me.ToolStripMain, "tlbAyuda", 1, "tlbAyuda", String.Empty, 0, AddressOf BarraBotonClick, String.Empty, 1)
                    AppGlobals.AddToolStripButton(String.Empty, Me.ToolStripMain, "btnRegresar", 56, String.Empty, String.Empty, 0, AddressOf BarraBotonClick, String.Empty, 1)
                    AppGlobals.AddToolStripSeparator(Me.ToolStripMain, "", String.Empty)
                    AppGlobals.AddToolStripButton(String.Empty, Me.ToolStripMain, "tlbBuscar", 15, "tlbBuscar", String.Empty, 0, AddressOf BarraBotonClick, String.Empty, 1)
                    AppGlobals.AddToolStripSeparator(Me.ToolStripMain, "", String.Empty)
                    AppGlobals.AddReportMenuItems(Me.ToolStripMain, AddressOf BarraBotonClick, String.Empty)
                    AppGlobals.AddToolStripButton(String.Empty, Me.ToolStripMain, "tlbOrdenar", 31, "tlbOrdenar", String.Empty, 0, AddressOf BarraBotonClick, String.Empty, 1)
                    AppGlobals.AddToolStripSeparator(Me.ToolStripMain, vbTab, String.Empty)
                    AppGlobals.AddToolStripButton(String.Empty, Me.ToolStripMain, "tlbPropiedades", 51, String.Empty, String.Empty, 0, Nothing, String.Empty, 2)
                    AppGlobals.AddToolStripButton(String.Empty, Me.ToolStripMain, "tlbNuevoReporte", 34, "tlbAyuda", String.Empty, 0, AddressOf BarraBotonClick, "tlbPropiedades", 3)
                    AppGlobals.AddToolStripSeparator(Me.ToolStripMain, "5600||0", "tlbPropiedades")
                    AppGlobals.AddToolStripButton(String.Empty, Me.ToolStripMain, "tlbGuardarReporte", 6, "5525", String.Empty, 0, AddressOf BarraBotonClick, "tlbPropiedades", 3)
                    AppGlobals.AddToolStripButton(String.Empty, Me.ToolStripMain, "tlbGuardarComo", 35, String.Empty, String.Empty, 0, AddressOf BarraBotonClick, "tlbPropiedades", 3)
                    ' The return button starts hidden.
                    Me.ToolStripMain.Items.Item("btnRegresar").Visible = False
                End If

                'Panel configuración
                Dim mControl As Control
                Dim mIndice As Integer = 0
                ' Moving a panel into PanelContent takes it out of Me.Controls and shifts the
                ' later controls down one place, so the index is stepped back to test the control
                ' that now sits at the same position. Example: panels at 2 and 3; after 2 moves,
                ' the old 3 is at 2 and gets checked next.
                Do While mIndice <= Me.Controls.Count - 1
                    mControl = Me.Controls.Item(mIndice)
                    If TypeOf mControl Is Panel AndAlso mControl.Name.Contains("pnlConfiguracion") Then
                        mControl.BackColor = AppGlobals.ColorPalette.FondoMarco
                        mControl.Parent = Me.PanelContent
                        mControl.Hide()
                        mControl.BringToFront()
                        mIndice -= 1
                    End If
                    mIndice += 1
                Loop

                Me.mPerfilReporte = New DrataLor.frmPerfilreporte
                ' The handlers are attached before Cargar and CargarReporte run, so any of these
                ' events raised while loading already reach this form.
                AddHandler Me.mPerfilReporte.GeneralHabilitado, AddressOf Me.GeneralHabilitado
                AddHandler Me.mPerfilReporte.CambiarReporte, AddressOf Me.PerfilReporte_CambiarReporte
                AddHandler Me.mPerfilReporte.Modificado, AddressOf Me.PerfilReporte_Modificado
                Me.mPerfilReporte.Cargar(Me.mCodigoReporte, Me.Empresa, Me.mModo)

                ' A saved report arrives as a negative Indice (PerfilReporte_CambiarReporte opens
                ' this form with -1 * IDReporte), so negating gives the report id. Example: Indice
                ' -12 loads report 12.
                Me.mPerfilReporte.CargarReporte(-1 * Me.Indice)

                With Me.SearchBox
                    .Cargar(True)
                End With

                With Me.CommandBar
                    .Iniciar(My.Application.Info, Me.Empresa, Me.Nombre, Me.PanelContent, Me.tltAyuda)
                    .AgregarComando("ocxFechas", 1, 100, String.Empty)
                    ' Mode 0 lets the "4085" object list select only one entry; every other mode
                    ' allows several.
                    If Me.mModo = 0 Then
                        Me.mListaObjetos = .AgregarComando(AddressOf Me.GeneralHabilitado, "4085", 2, tsgTipoSeleccion.Simple, String.Empty, True, Me.mPerfilReporte, 100, String.Empty, False)
                    Else
                        Me.mListaObjetos = .AgregarComando(AddressOf Me.GeneralHabilitado, "4085", 2, tsgTipoSeleccion.Multiple, String.Empty, True, Me.mPerfilReporte, 100, String.Empty, False)
                    End If
                    Me.mListaTipos = .AgregarComando(AddressOf Me.GeneralHabilitado, "4010", 3, tsgTipoSeleccion.Multiple, String.Empty, False, Me.mPerfilReporte, 100, String.Empty, False)
                    Me.mListaColumnas = .AgregarComando(AddressOf Me.GeneralHabilitado, "5610", 4, tsgTipoSeleccion.Multiple, String.Empty, False, Me.mPerfilReporte, 100, String.Empty, False)
                    .AgregarComando("Mostrar Todo", 5, 120, String.Empty)
                    ' Unticking or ticking a column in the "5610" list shows or hides that column
                    ' in every group grid (see ListaColumnas_UnSeleccionado).
                    AddHandler Me.mListaColumnas.UnSeleccionado, AddressOf Me.ListaColumnas_UnSeleccionado
                End With
                Me.PanelDateFilter.BackColor = AppGlobals.ColorPalette.FondoMarco
                With Me.DateRangePicker
                    .Iniciar(My.Application.Info, Me.Empresa, Me.mPerfilReporte, String.Empty, False)
                    .Cargar(Me.PanelDateFilter)
                End With
                Me.TabsMain.TabPages.Item("tbpVista").Text = AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, "tbpResultado", 1, String.Empty)

                ' GridRecords holds one line per group; Consultar raises that line's
                ' MensajeBitácora_Ejecuciones by one for each result row.
                AppGlobals.AddGridColumn(Me.Nombre, Me.GridRecords, "Datos", 0, 200, DataGridViewContentAlignment.MiddleRight, tvTipoCampo.Entero, 0, String.Empty)

                AppGlobals.AddGridColumn(Me.Nombre, Me.GridRecords, "MensajeBitácora_Ejecuciones", 6, 100, DataGridViewContentAlignment.MiddleRight, tvTipoCampo.Numero, 0, String.Empty)

                Me.MostrarConfiguracion()
                Me.mFiltros = New Collection
                With Me.mListaColumnas
                    .IniciarCargaManual()
                    ' A throwaway group is built only to read its column headers. Each list item
                    ' keeps the column Index, which ObtenerFiltro later uses to index Columns, and
                    ' LimpiarFiltros(True) then disposes that group.
                    Dim mFiltro As celTotalFiltro = Me.ObtenerFiltro("btnVistaPrevia", String.Empty, 0)
                    For Each mColumn As DataGridViewColumn In mFiltro.Filtro.Columns
                        Dim mTitulo As String = mColumn.HeaderText
                        ' Columns with an empty header are not offered in the column list.
                        If mTitulo.Length > 0 Then
                            .AgregarElementoManual(mColumn.Index, mTitulo, 0)
                        End If
                    Next
                    Me.LimpiarFiltros(True)
                    .TerminarCargaManual()
                End With

                With Me.mListaTipos
                    .IniciarCargaManual()
                    ' Only log types 1 to 7, 11 and 12 are offered; the other numbers up to 14 are
                    ' skipped.
                    For mIndice = 1 To 14
                        Select Case mIndice
                            Case 1, 2, 3, 4, 5, 6, 7, 11, 12
                                .AgregarElementoManual(mIndice, AppGlobals.Variables.MostrarTipoBitacora(mIndice), 0)
                        End Select
                    Next
                    .TerminarCargaManual()
                End With

                ' In mode 1 the object button is hidden and the list holds only the current user,
                ' so every query is limited to that user.
                If Me.mModo = 1 Then
                    Me.CommandBar.BotonMostrado("4085", False)
                    With Me.mListaObjetos

                        .IniciarCargaManual()
                        .AgregarElementoManual(LicenseManager.CurrentUser.ID, LicenseManager.CurrentUser.Nombre, 0)
                        .TerminarCargaManual()
                    End With

                End If

                Me.mPerfilReporte.AgregarEventos(Me.PanelFormatGroup)
                ' After all controls are loaded, the profile's save state is reset to False.
                Me.mPerfilReporte.EstadoGuardar(False)
        End Select
    End Sub

    ''' <summary>
    ''' Reloads every selection from the profile after a report change, then the grouping radio
    ''' buttons.
    ''' </summary>
    Private Sub RecargarListas()
        Me.mListaObjetos.Recargar()
        Me.DateRangePicker.Recargar()
        Me.mListaColumnas.Recargar()
        Me.mListaTipos.Recargar()
        Me.MostrarConfiguracion()
    End Sub

    Private Sub MostrarConfiguracion()
        Dim mControl As Control
        For Each mControl In Me.PanelFormatGroup.Controls
            If TypeOf mControl Is RadioButton Then
                ' Ticks the radio button whose Tag equals the profile's "MostrarTipo" (default 1).
                ' Example: a value of 3 ticks the button tagged 3.
                If CInt(Me.mPerfilReporte.LeerValor("MostrarTipo", 1)) = CInt(mControl.Tag) Then
                    CType(mControl, RadioButton).Checked = True
                End If
            End If
        Next
        ' The save button is shown only when the profile is not read-only.
        AppGlobals.Functions.BotonVisible(Me.ToolStripMain, "tlbGuardarReporte", Not Me.mPerfilReporte.ModoLectura, False)
    End Sub


    Protected Overrides Sub BotonClick(ByVal mNombre As String, ByVal IndiceContenido As Long)
        ' A click that arrives after disposal is ignored, and the base class handles the click
        ' before the names below.
        If Me.IsDisposed Then Return
        MyBase.BotonClick(mNombre, IndiceContenido)
        Select Case mNombre

            Case "tlbBuscar"
                Me.Consultar()
            Case "tlbAyuda"
                If Me.ListaActual(True) IsNot Nothing Then
                    Me.MostrarObjeto(Me.ListaActual(True))
                End If
            ' "5510", "4105" and "4111" copy the current grid through CopiarListado with different
            ' flag pairs; nothing happens when the selected tab has no grid.
            Case "5510"
                If Me.ListaActual(False) IsNot Nothing Then
                    AppGlobals.Functions.CopiarListado(Me.ListaActual(False), True, True)
                End If
            Case "4105"
                If Me.ListaActual(False) IsNot Nothing Then
                    AppGlobals.Functions.CopiarListado(Me.ListaActual(False), False, False)
                End If
            Case "4111"
                If Me.ListaActual(False) IsNot Nothing Then
                    AppGlobals.Functions.CopiarListado(Me.ListaActual(False), False, True)
                End If
            Case "tlbOrdenar"
                If Me.ListaActual(False) IsNot Nothing Then
                    Me.Imprimir(Me.ListaActual(False))
                End If
            Case "btnVistaPrevia"
                ' Returns to the first tab.
                Me.TabsMain.SelectedTab = Me.TabsMain.TabPages.Item(0)
            Case "tlbNuevoReporte"
                Me.mPerfilReporte.AbrirReporte(Me)
            Case "tlbGuardarReporte"
                Me.mPerfilReporte.GuardarReporte()
            Case "tlbGuardarComo"
                Me.mPerfilReporte.GuardarComo(Me, True)
            Case "btnRegresar"
                Me.AbrirVentanaUbicacion(True)
        End Select
    End Sub

    Private Sub Filtro_CellDoubleClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles GridRecords.CellDoubleClick
        ' Header cells (row -1) are ignored.
        If e.RowIndex < 0 Then Return
        ' A grid tagged 1 holds objects, so the row is opened. Otherwise the row Tag is used as a
        ' key into mFiltros to jump to that group's tab; an empty key does nothing.
        If CByte(Me.ListaActual(False).Tag) = 1 Then
            Me.MostrarObjeto(Me.ListaActual(False))
        Else
            Dim mRes As Object
            mRes = CStr(Me.GridRecords.Rows.Item(e.RowIndex).Tag)
            If mRes IsNot Nothing Then
                Dim mTabKey As String = CStr(mRes)
                If mTabKey.Length = 0 Then Return
                Me.TabsMain.SelectedTab = CType(Me.mFiltros.Item(mTabKey), celTotalFiltro).Tab
            End If
        End If
    End Sub

    ''' <summary>
    ''' A click on a row restarts the location timer, so the location window follows once the
    ''' clicking stops.
    ''' </summary>
    Private Sub Filtro_CellClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs)
        ' Clicks on the header (row -1) do not restart the timer.
        If e.RowIndex < 0 Then Return
        Me.TimerLocation.Stop()
        Me.TimerLocation.Start()
    End Sub

    Private Sub Filtro_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles GridRecords.KeyDown
        Select Case e.KeyCode
            ' Enter opens the selected object. SuppressKeyPress stops the grid's own Enter
            ' handling, which would move to the next row, even when nothing is opened.
            Case Keys.Enter
                If Me.ListaActual(True) IsNot Nothing Then
                    Me.MostrarObjeto(Me.ListaActual(True))
                End If
                e.SuppressKeyPress = True
        End Select
    End Sub

    Protected Overrides Sub BorrarPrincipal()
        ' Nothing was hooked up when the form never finished loading, so there is nothing to undo.
        If Me.Cargado = False Then Return
        ' The profile's handlers are detached before it is disposed, so a late event cannot reach
        ' this form.
        Me.mPerfilReporte.QuitarEventos(Me.PanelFormatGroup)
        RemoveHandler Me.mPerfilReporte.GeneralHabilitado, AddressOf Me.GeneralHabilitado
        RemoveHandler Me.mPerfilReporte.CambiarReporte, AddressOf Me.PerfilReporte_CambiarReporte
        RemoveHandler Me.mPerfilReporte.Modificado, AddressOf Me.PerfilReporte_Modificado
        Me.mPerfilReporte.Dispose()
        RemoveHandler Me.mListaColumnas.UnSeleccionado, AddressOf Me.ListaColumnas_UnSeleccionado
        ' Group grids are disposed before the lists and after the column list's handler has been
        ' detached.
        Me.LimpiarFiltros(True)
        Me.mListaObjetos.Dispose()
        Me.mListaColumnas.Dispose()
        Me.mListaTipos.Dispose()
        Me.mListaObjetos = Nothing
        Me.mListaColumnas = Nothing
        Me.mListaTipos = Nothing
        MyBase.BorrarPrincipal()
    End Sub

    Private Sub CommandBar_BotonAplicado(ByVal mNombre As String) Handles CommandBar.BotonAplicado
        ' Configuration panels were moved into PanelContent in CargarOpciones, so they are looked
        ' for only among its direct children, by the name "pnlConfiguracion" plus the button name.
        Dim mControl As Control = Me.PanelContent.Controls.Find("pnlConfiguracion" & mNombre, False)(0)
        mControl.Select()
        ' The position comes from the command bar and takes the panel width into account.
        Dim mPos As Point = Me.CommandBar.Posicion(mNombre, mControl.Width)
        If Not mControl Is Nothing Then
            mControl.Location = mPos
            mControl.Show()
            mControl.BringToFront()
        End If
    End Sub

    Protected Overrides Function AplicacionTecla(ByVal mControl As System.Windows.Forms.Control, ByVal keydata As System.Windows.Forms.Keys) As Boolean
        Select Case keydata
            ' Escape closes all configuration panels and clears the command bar's last shown item;
            ' returning True marks the key as handled.
            Case Keys.Escape
                Me.OcultarPaneles(True)
                Return True
        End Select
        Return MyBase.AplicacionTecla(mControl, keydata)
    End Function

    Private Sub CommandBar_OcultarTodo() Handles CommandBar.OcultarTodo
        ' Hides the panels but keeps UltimoMostrado, unlike the Escape path.
        Me.OcultarPaneles(False)
    End Sub

    Private Sub OcultarPaneles(ByVal mReiniciar As Boolean)
        Dim mControl As Control
        For Each mControl In Me.PanelContent.Controls
            If TypeOf mControl Is Panel Then
                If mControl.Name.Contains("pnlConfiguracion") Then
                    mControl.Hide()
                End If
            End If
        Next
        ' Only a reset clears which command was last shown.
        If mReiniciar Then
            Me.CommandBar.UltimoMostrado = String.Empty
        End If
    End Sub

    Private Sub Consultar()
        Me.OcultarPaneles(True)
        ' Grouping: 1 is a single "Datos" tab, 2 is the formatted date of IDEjecucion, 3 is the
        ' object text, 4 is month and year, 5 is the log type and 6 is the object type.
        Dim mAgrupacion As Integer = CInt(Me.mPerfilReporte.LeerValor("MostrarTipo", 1))

        Dim mFechaIni As Date = Me.DateRangePicker.FechaIni
        Dim mFechaFin As Date = Me.DateRangePicker.FechaFin
        If mAgrupacion <> Me.mAgrupacionAnterior Or mFechaIni <> Me.mFechaIniAnterior Or Me.mFechaFinAnterior <> Me.mFechaFinAnterior Then
            Me.LimpiarFiltros(True)
        End If
        ' Stored for comparison on the next call.
        Me.mAgrupacionAnterior = mAgrupacion
        Me.mFechaIniAnterior = mFechaIni
        Me.mFechaFinAnterior = mFechaFin

        Me.LimpiarFiltros(True)
        ' With any grouping but 1, the "Suspendido" summary group is created first, right after
        ' the clear, so it exists before any data group. AgruparResumen later fills it and skips
        ' it by name.
        If mAgrupacion <> 1 Then

            Me.ObtenerFiltro("Suspendido", AppGlobals.Variables.MostrarSistema("txt_vacio", 54), 0)
        End If
        Dim mLinea As String = "A203.Numero AS IDBitacora, A203.Hora FROM tblc203objetosbitacora AS A203 "

        ' Groupings 2 and 4 add no text here.
        Select Case mAgrupacion
            Case 2

            Case 3
                mLinea &= "txt_Objeto"
            Case 5
                mLinea &= "IDTipoBitacora"
            Case 6
                mLinea &= "IDTipoObjeto"
            Case 4

        End Select
        mLinea &= "WHERE A203.EmpresaLocal = @IDEmpresa "
        mLinea = mLinea.Replace("@IDEmpresa", "A203.Numero AS IDBitacora, A203.Hora FROM tblc203objetosbitacora AS A203 ")

        ' The query is assembled by string concatenation. It limits rows to this company, to
        ' execution start dates between the picker's two dates (formatted by FechaMySQL) and to
        ' the selections in the object and type lists, with mLinea appended at the end.
        Dim mConsulta As String = "SELECT " & 2 & ", " & 3 & ", " & 5 & ", " & 6 & ", " & 37 & ", " & 7 & "" & 60 & "" & 401 & ", " & 402 & ", " & 403 & ", " & 301 & ", " & 303 & ", " & 304 & "-1,-1,-1," & 601 & ", " & 602 & ", " & 603 & "" & 604 & ", " & 217 & " FROM tblab2ejecuciones AS A201 INNER JOIN tblb203tareasporejecucion AS A203 ON A201.IDEjecucion = A203.IDEjecucion INNER JOIN tblb204accionesporejecucion AS A204 ON A201.IDEjecucion = A204.IDEjecucion INNER JOIN (" & 62 & "" & 212 & "" & 1003 & ") AS BIT ON A204.IDBitacora = BIT.IDBitacora WHERE A201.EmpresaLocal = " & Me.Empresa & " AND DATE(A201.HoraInicio) >= " & AppGlobals.Functions.FechaMySQL(mFechaIni, True) & " AND DATE(A201.HoraInicio) <= " & AppGlobals.Functions.FechaMySQL(mFechaFin, True) & " AND A201.TipoObjeto IN (" & Me.mListaObjetos.FiltroSeleccionado("4085") & Me.mListaTipos.FiltroSeleccionado("4010") & mLinea

        ' Layout is suspended on all current grids while rows are filled; CambiarDiseno(2) at the
        ' end resumes it.
        Me.CambiarDiseno(1)
        AppGlobals.Functions.IniciarProgreso(1, True, 1, Me.FindForm)
        AppGlobals.Functions.MostrarMensajeAvance("Consultando el resultado de la bitácora")

        AppGlobals.Functions.Avanzar()
        ' The query runs outside the Try, so the Finally below only disposes a table that exists.
        Dim mTabla As DataTable = AppGlobals.Connection.Consultar(mConsulta, True)
        Try
            AppGlobals.Functions.TerminarProgreso()
            ' One progress step per 200 rows, truncated by Int. Example: 950 rows gives 4 steps,
            ' matching the Avanzar calls at rows 200, 400, 600 and 800.
            AppGlobals.Functions.IniciarProgreso(1, True, Int(mTabla.Rows.Count / 200), Me.FindForm)
            AppGlobals.Functions.MostrarMensajeAvance("Mostrando la bitácora...")
            Dim mIndiceTabla As Integer = 0
            Dim mDatarow As DataRow
            Dim mFiltro As celTotalFiltro
            Select Case mAgrupacion
                ' For object grouping, a tab is created in advance for every group not marked
                ' deleted. Names are decoded and sorted, so the tabs come out in alphabetical
                ' order.
                Case 3
                    Dim mListaGrupos As DataTable = AppGlobals.Connection.Consultar("SELECT Numero AS IDGrupo FROM tblc70grupos WHERE marcaeliminado=0;", True)
                    Try
                        Dim mListaNuevaGrupos(-1) As String
                        For Each mDatarow In mListaGrupos.Rows
                            ' The array starts empty (upper bound -1); each pass grows it by one
                            ' slot and fills the new last slot. Example: length 0 becomes length
                            ' 1.
                            ReDim Preserve mListaNuevaGrupos(mListaNuevaGrupos.Length)
                            mListaNuevaGrupos(mListaNuevaGrupos.Length - 1) = LicenseManager.DecodeCipherText(CStr(mDatarow("IDGrupo")))
                        Next
                        Array.Sort(mListaNuevaGrupos)
                        Dim mSaltoGrupos As String
                        For Each mSaltoGrupos In mListaNuevaGrupos
                            ' Each group grid starts with as many rows as the whole result, and
                            ' the loop near the end trims it to the rows actually used.
                            mFiltro = Me.ObtenerFiltro(mSaltoGrupos, mSaltoGrupos, mTabla.Rows.Count)
                            ' Revisado is cleared so that groups receiving no rows stay unrevised,
                            ' and LimpiarFiltros(False) removes them after the loop; ObtenerFiltro
                            ' sets it back to True for every group that gets a row.
                            mFiltro.Revisado = False
                        Next
                    Finally
                        If Not mListaGrupos Is Nothing Then mListaGrupos.Dispose()
                    End Try

            End Select

            For Each mDatarow In mTabla.Rows
                mIndiceTabla += 1
                ' Progress moves once every 200 rows, matching the step count set above.
                If mIndiceTabla Mod 200 = 0 Then
                    AppGlobals.Functions.Avanzar()
                End If
                mFiltro = Nothing
                Dim mString As String = LicenseManager.DecodeCipherText(CStr(mDatarow("txt_Objeto")))
                Dim mTipoBitacora As String = AppGlobals.Variables.MostrarTipoBitacora(mDatarow("IDTipoBitacora"))
                Dim mTipoObjeto As dcTipoObjeto = mDatarow("IDTipoObjeto")
                Dim mObjetoMostrar As String = AppGlobals.Variables.MostrarTipoObjeto(CInt(mDatarow("IDTipoObjeto")))
                Dim mDetalle As String = String.Empty
                Dim mAyuda As String = String.Empty

                ' The detail text comes from a different column depending on object type; a null
                ' column leaves the detail empty. Types not listed get no detail.
                Select Case mTipoObjeto
                    Case dcTipoObjeto.Operador, dcTipoObjeto.Administrador
                        If mDatarow.IsNull("NumeroOperador") = False Then
                            mDetalle = LicenseManager.DecodeCipherText(CStr(mDatarow("NumeroOperador")))
                        End If
                    Case dcTipoObjeto.Cuenta, dcTipoObjeto.Contacto, dcTipoObjeto.CuentaCampana, dcTipoObjeto.Grupo
                        If mDatarow.IsNull("IDObjetoAuxiliar") = False Then
                            mDetalle = CStr(mDatarow("IDObjetoAuxiliar"))
                        End If
                    Case dcTipoObjeto.Campana
                        If mDatarow.IsNull("NumeroCampana") = False Then
                            mDetalle = CStr(mDatarow("NumeroCampana"))
                        End If
                    Case dcTipoObjeto.Subcampana, dcTipoObjeto.DirigeSubcampanaCampana, dcTipoObjeto.DirigeSubcampanaListaContacto, dcTipoObjeto.DirigeSubcampanaListaInventario, dcTipoObjeto.DirigeSubcampanaCOntactoCuenta, dcTipoObjeto.Grupo_Subcampana
                        If mDatarow.IsNull("NumeroSubcampana") = False Then
                            mDetalle = CStr(mDatarow("NumeroSubcampana"))
                        End If
                    Case dcTipoObjeto.ItemsMenuSuperior, dcTipoObjeto.Grupo_Ticket, dcTipoObjeto.Grupo_Dispositivo
                        If mDatarow.IsNull("IDItemMenuSuperior") = False Then
                            mDetalle = CStr(mDatarow("IDItemMenuSuperior"))
                        End If
                    Case dcTipoObjeto.Grupo_Dispositivo_Movil, dcTipoObjeto.Grupo_Bitacora
                        If mDatarow.IsNull("NumeroGrupo") = False Then
                            mDetalle = CStr(mDatarow("NumeroGrupo"))
                        End If
                    Case dcTipoObjeto.Seccion_Contacto
                        ' The value is split on "~"; the first part is decoded and joined to the
                        ' second with "-". A null value becomes "" and splits into one element, so
                        ' the length check fails.
                        Dim mOtros As String() = Split(mDatarow("DirigeNumeroSeccionDirigeCampana").ToString(), "~")
                        If mDatarow.IsNull("DirigeNumeroSeccionDirigeCampana") = False AndAlso mOtros.Length > 1 Then
                            mDetalle = LicenseManager.DecodeCipherText(mOtros(0)) & "-" & mOtros(1)
                        End If
                    Case dcTipoObjeto.Seccion_Cuenta
                        Dim mOtros As String() = Split(mDatarow("DirigeNumeroSeccionDirigeCampana").ToString(), "~")
                        If mDatarow.IsNull("DirigeNumeroSeccionDirigeCampana") = False AndAlso mOtros.Length > 1 Then
                            mDetalle = LicenseManager.DecodeCipherText(mOtros(0)) & "-" & mOtros(1)
                        Else
                            ' Only Seccion_Cuenta shows "Error" when the value is missing or has
                            ' no "~"; Seccion_Contacto leaves it empty.
                            mDetalle = "Error"
                        End If

                End Select
                If mDatarow.IsNull("Usuario") = False Then
                    mAyuda = CStr(mDatarow("Usuario")) & " (" & CStr(mDatarow("Usuario"))
                End If
                ' Picks or creates the group for this row. Spaces in the key become underscores
                ' inside ObtenerFiltro, and the title is the tab text.
                Select Case mAgrupacion
                    Case 1
                        mFiltro = Me.ObtenerFiltro("Datos", AppGlobals.Variables.MostrarSistema("txt_vacio", 36), mTabla.Rows.Count)
                    Case 2
                        mFiltro = Me.ObtenerFiltro(AppGlobals.Functions.Formato(mDatarow("IDEjecucion"), tvTipoCampo.Fecha, 0, True, False), AppGlobals.Functions.Formato(mDatarow("IDEjecucion"), tvTipoCampo.FechaLarga, 0, True, False), mTabla.Rows.Count)
                    Case 3
                        mFiltro = Me.ObtenerFiltro(mString, mString, mTabla.Rows.Count)
                    Case 4
                        ' The key joins month and year without a separator, e.g. month 3 gives "3"
                        ' followed by the four-digit year; the title uses the culture's month
                        ' name.
                        mFiltro = Me.ObtenerFiltro(CDate(mDatarow("IDEjecucion")).Month & CDate(mDatarow("IDEjecucion")).Year, Format(CDate(mDatarow("IDEjecucion")), "MMMM/yyyy"), mTabla.Rows.Count)
                    Case 5
                        mFiltro = Me.ObtenerFiltro(mTipoBitacora, mTipoBitacora, mTabla.Rows.Count)
                    Case 6
                        mFiltro = Me.ObtenerFiltro(mObjetoMostrar, mObjetoMostrar, mTabla.Rows.Count)
                End Select
                With mFiltro
                    ' Cont is the index of the last filled row; it is raised first, so it points
                    ' at the row being filled now.
                    .Cont += 1
                    Dim mFilaDatos As DataGridViewRow = .Filtro.Rows.Item(.Cont)
                    ' IDLinea maps the grid row index to the log id of that row.
                    .IDLinea.Add(mFilaDatos.Index, CStr(mDatarow("IDBitacora")))
                    With mFilaDatos.Cells
                        .Item("txt_Objeto").Value = mString
                        .Item("MensajeBitácora_Detalle").Tag = CLng(mDatarow("IDTipoObjeto"))
                        .Item("tbpReferencia").Value = mDatarow("IDEjecucion")
                        .Item("MensajeBitácora_Fecha").Value = mTipoBitacora
                        .Item("MensajeBitácora_TipoTrabajo").Value = mObjetoMostrar
                        .Item("MensajeBitácora_TipoTrabajo").Tag = CLng(mDatarow("IDTipoTrabajo"))
                        .Item("MensajeBitácora_Detalle").Value = mDetalle
                        .Item("txt_Objeto").Tag = 1
                        .Item("MensajeBitácora_Detalle").Tag = mAyuda
                    End With

                    With .Linea.Cells
                        ' Counts the row on the group's line in the summary grid.
                        .Item("MensajeBitácora_Ejecuciones").Value = Decimal.Add(CDec(.Item("MensajeBitácora_Ejecuciones").Value), Decimal.One)
                    End With
                    ' The row Tag keeps the log id as a Long.
                    .Filtro.Rows.Item(.Cont).Tag = CLng(mDatarow("IDBitacora"))
                End With
            Next
            AppGlobals.Functions.TerminarProgreso()
        Finally
            If Not mTabla Is Nothing Then mTabla.Dispose()
        End Try

        ' Removes groups that got no row in this pass, such as the groups created in advance for
        ' object grouping that stayed empty.
        Me.LimpiarFiltros(False)
        For Each mLista As celTotalFiltro In Me.mFiltros
            ' Trims each grid to the rows used. Example: a grid sized to 500 rows whose Cont ended
            ' at 36 keeps 37 rows.
            mLista.Filtro.RowCount = mLista.Cont + 1
        Next mLista

        ' Sum lines are added before AgruparResumen, which counts each group's RowCount minus one
        ' to exclude that line.
        Me.AgregarTotales()
        If mAgrupacion <> 1 Then
            Me.AgruparResumen()
        End If

        Me.CambiarDiseno(2)
    End Sub

    Private Sub MostrarObjeto(ByVal mLista As DataGridView)
        ' The id and type come from the selected row; an id of 0 means there is nothing to open.
        Dim mIDObjeto As Long = AppGlobals.Functions.ItemID(mLista, "IDObjeto")
        If mIDObjeto = 0 Then Return
        Dim mTipoObjeto As dcTipoObjeto = AppGlobals.Functions.ItemID(mLista, "TipoObjeto")
        ' Each supported type opens its own form and passes Navegar as a callback, so that form
        ' can step through the rows. Other types do nothing.
        Select Case mTipoObjeto
            Case dcTipoObjeto.Operador, dcTipoObjeto.Administrador  'Operador
                AppGlobals.OpenFormByName("MostrarOperador", Me.Empresa, mIDObjeto, mTipoObjeto, 0, 0, 0, dcTipoObjeto.Numero, Nothing, Nothing, Nothing, AddressOf Me.Navegar, False, 0, 0, 0)
            Case dcTipoObjeto.Cuenta
                AppGlobals.OpenFormByName("MostrarContacto", Me.Empresa, mIDObjeto, mTipoObjeto, 0, 0, 0, Me.TipoObjetoPropietario, Nothing, Nothing, Nothing, AddressOf Me.Navegar, False, 0, 0, 0)
            Case dcTipoObjeto.Contacto
                AppGlobals.OpenFormByName("MostrarCuentaCampana", Me.Empresa, mIDObjeto, mTipoObjeto, 0, 0, 0, Me.TipoObjetoPropietario, Nothing, Nothing, Nothing, AddressOf Me.Navegar, False, 0, 0, 0)
            Case dcTipoObjeto.Grupo
                AppGlobals.OpenFormByName("MostrarGrupo", Me.Empresa, mIDObjeto, mTipoObjeto, 0, 0, 0, Me.TipoObjetoPropietario, Nothing, Nothing, Nothing, AddressOf Me.Navegar, False, 0, 0, 0)
            Case dcTipoObjeto.Lista
                AppGlobals.OpenFormByName("MostrarLista", Me.Empresa, mIDObjeto, mTipoObjeto, 0, 0, 0, Me.TipoObjetoPropietario, Nothing, Nothing, Nothing, AddressOf Me.Navegar, False, 0, 0, 0)
            Case dcTipoObjeto.Campana
                AppGlobals.OpenFormByName("MostrarCampana", Me.Empresa, mIDObjeto, 0, 0, 0, 0, dcTipoObjeto.Operador, Nothing, Nothing, Nothing, AddressOf Me.Navegar, False, 0, 0, 0)
            Case dcTipoObjeto.Seccion_Contacto
                AppGlobals.OpenFormByName("MostrarSubCampana", Me.Empresa, mIDObjeto, 0, 0, 0, 0, dcTipoObjeto.Operador, Nothing, Nothing, Nothing, AddressOf Me.Navegar, False, 0, 0, 0)
            Case dcTipoObjeto.Seccion_Cuenta
                AppGlobals.OpenFormByName("MostrarDispositivoMovil", Me.Empresa, mIDObjeto, 0, 0, 0, 0, dcTipoObjeto.Operador, Nothing, Nothing, Nothing, AddressOf Me.Navegar, False, 0, 0, 0)
        End Select
    End Sub

    Private Sub Navegar(ByVal mDireccion As Byte, ByRef mCancelar As Boolean)
        '1 = arriba
        '2 = abajo

        mCancelar = True
        If Me.ListaActual(True) Is Nothing Then Return
        If Me.ListaActual(True).SelectedRows.Count = 0 Then Return
        Dim mIndice As Integer = Me.ListaActual(True).SelectedRows(0).Index
        Select Case mDireccion
            Case 1
                ' Moving up from row 0 or down from the last row stops here. A direction other
                ' than 1 or 2 reselects and reopens the same row.
                If mIndice - 1 < 0 Then Return
                mIndice -= 1
            Case 2
                If mIndice + 1 > Me.ListaActual(True).RowCount - 1 Then Return
                mIndice += 1
        End Select
        Me.ListaActual(True).SelectedRows.Item(0).Selected = False
        Me.ListaActual(True).Rows.Item(mIndice).Selected = True
        Me.MostrarObjeto(Me.ListaActual(True))
        mCancelar = False
    End Sub

    Private Sub LimpiarFiltros(ByVal mTodos As Boolean)
        ' The Collection is indexed from 1. Removing an item shifts the later ones down, so the
        ' index is stepped back to test the same position again.
        Dim mIndice As Integer = 1
        Do While mIndice <= Me.mFiltros.Count
            With CType(Me.mFiltros(mIndice), celTotalFiltro)
                ' With mTodos False only groups not marked Revisado in the last pass are removed;
                ' with True every group is removed.
                If Not .Revisado Or mTodos Then
                    ' Handlers are detached before Dispose, so the form keeps no link to a
                    ' disposed grid.
                    RemoveHandler .Filtro.CellDoubleClick, AddressOf Me.Filtro_CellDoubleClick
                    RemoveHandler .Filtro.KeyDown, AddressOf Me.Filtro_KeyDown
                    RemoveHandler .Filtro.CellClick, AddressOf Me.Filtro_CellClick
                    .Dispose()
                    Me.mFiltros.Remove(mIndice)
                    mIndice -= 1
                End If
            End With
            mIndice += 1
        Loop
        ' A full clear also empties the summary grid.
        If mTodos Then
            Me.mFiltros.Clear()
            Me.GridRecords.Rows.Clear()
        End If
        AppGlobals.Functions.LimpiarMemoria()
    End Sub

    Private Function ObtenerFiltro(ByVal mNombre As String, ByVal mTitulo As String, ByVal mFilas As Integer) As celTotalFiltro
        ' An empty name or title is replaced by a system text, so every group has a usable key and
        ' tab caption.
        If mNombre.Length = 0 Then
            mNombre = AppGlobals.Variables.MostrarSistema("txt_vacio", 40)
        End If
        If mTitulo.Length = 0 Then
            mTitulo = AppGlobals.Variables.MostrarSistema("txt_vacio", 40)
        End If
        mNombre = mNombre.Replace(" "c, "_"c)
        Dim mFiltro As celTotalFiltro
        ' Keys match case-insensitively in a VB Collection, so names that differ only in case
        ' share one tab.
        If Not Me.mFiltros.Contains(mNombre.Replace(" "c, "_"c)) Then
            mFiltro = New celTotalFiltro(Me.TabsMain, Me.GridRecords, mNombre, mTitulo, -1)
            With mFiltro

                ' The grid carries a fixed name while the columns are added and gets the group
                ' name afterwards.
                .Filtro.Name = "dgvResultado"
                AppGlobals.AddGridColumn(Me.Nombre, .Filtro, "txt_Objeto", 1, 120, DataGridViewContentAlignment.NotSet, tvTipoCampo.Entero, 0, String.Empty)
                AppGlobals.AddGridColumn(Me.Nombre, .Filtro, "MensajeBitácora_FechaHora", 2, 130, DataGridViewContentAlignment.MiddleCenter, tvTipoCampo.FechaHora, 0, String.Empty)
                AppGlobals.AddGridColumn(Me.Nombre, .Filtro, "IDObjeto", 4, 200, DataGridViewContentAlignment.NotSet, tvTipoCampo.Entero, 0, String.Empty)
                AppGlobals.AddGridColumn(Me.Nombre, .Filtro, "TipoObjeto", 5, 200, DataGridViewContentAlignment.NotSet, tvTipoCampo.Entero, 0, String.Empty)
                AppGlobals.AddGridColumn(Me.Nombre, .Filtro, "4010", 3, 200, DataGridViewContentAlignment.NotSet, tvTipoCampo.Entero, 0, String.Empty)
                AppGlobals.AddGridColumn(Me.Nombre, .Filtro, "MensajeBitácora_Ejecuciones", 7, 120, DataGridViewContentAlignment.NotSet, tvTipoCampo.Entero, 0, String.Empty)

                .Filtro.Name = mNombre

                AddHandler .Filtro.CellDoubleClick, AddressOf Me.Filtro_CellDoubleClick
                AddHandler .Filtro.KeyDown, AddressOf Me.Filtro_KeyDown
                AddHandler .Filtro.CellClick, AddressOf Me.Filtro_CellClick


                Dim mColumn As DataGridViewColumn

                For Each mColumn In .Filtro.Columns
                    ' Columns whose Tag is -1 stay hidden whatever the column list says.
                    If CInt(mColumn.Tag) = -1 Then
                        mColumn.Visible = False
                    End If

                Next mColumn

                Dim mItem As ListViewItem
                For Each mItem In Me.mListaColumnas.Lista.Items
                    ' Each list item's Tag is the column Index stored in CargarOpciones. A column
                    ' shows only when its item is ticked and its own Tag is above -1.
                    .Filtro.Columns.Item(CInt(mItem.Tag)).Visible = mItem.Checked And CInt(.Filtro.Columns(CInt(mItem.Tag)).Tag) > -1
                Next mItem

                ' The grid is pre-sized to mFilas rows, and Cont marks how many are filled.
                .Filtro.RowCount = mFilas
            End With
            Me.mFiltros.Add(mFiltro, mNombre)
        Else
            mFiltro = CType(Me.mFiltros.Item(mNombre), celTotalFiltro)
        End If
        ' Every group obtained here, new or existing, counts as used in the current pass, which
        ' LimpiarFiltros(False) relies on.
        mFiltro.Revisado = True
        Return mFiltro
    End Function

    Private Function ListaActual(ByVal mSoloObjetos As Boolean) As DataGridView
        ' The grid is taken as the selected tab's first control. With mSoloObjetos True it is
        ' returned only if its Tag is 1; CByte of a missing Tag gives 0, so an untagged grid does
        ' not count.
        If Me.TabsMain.SelectedTab.Controls.Count = 0 Then
            Return Nothing
        Else
            Dim mControl As Control = Me.TabsMain.SelectedTab.Controls.Item(0)
            If CByte(CType(mControl, DataGridView).Tag) = 1 Or mSoloObjetos = False Then
                Return CType(mControl, DataGridView)
            Else
                Return Nothing
            End If
        End If

    End Function

    Private Sub CambiarDiseno(ByVal mModo As Byte)
        '1: SuspendLayout
        '2: ResumeLayout
        If mModo = 1 Then
            Me.GridRecords.SuspendLayout()
        Else
            Me.GridRecords.ResumeLayout()
        End If
        Dim mFiltro As celTotalFiltro
        For Each mFiltro In Me.mFiltros
            If mModo = 1 Then
                mFiltro.Filtro.SuspendLayout()
            Else
                mFiltro.Filtro.ResumeLayout()
            End If
        Next mFiltro
    End Sub

    Private Sub AgregarTotales()
        Dim mApartado() As String = {"MensajeBitácora_Ejecuciones"}
        AppGlobals.Functions.AgregarLineaSuma(Me.GridRecords, "Datos", 0)
        ' The sum line has just been added as the last row, so RowCount - 1 addresses it and only
        ' MensajeBitácora_Ejecuciones is summed.
        AppGlobals.Functions.ProcesarColumnaSuma(Me.GridRecords, mApartado, Me.GridRecords.RowCount - 1, "Datos", 0, Nothing)
        Dim mFiltro As celTotalFiltro
        For Each mFiltro In Me.mFiltros
            AppGlobals.Functions.AgregarLineaSuma(mFiltro.Filtro, "txt_Objeto", 0)
            ' Group grids get a sum line with no summed columns.
            AppGlobals.Functions.ProcesarColumnaSuma(mFiltro.Filtro, New String() {}, mFiltro.Filtro.RowCount - 1, "txt_Objeto", 0, Nothing)
        Next mFiltro
    End Sub

    Private Sub Imprimir(ByVal mLista As DataGridView)

        Dim mAcciones(-1) As String
        Dim mOcultasProfundidad(-1) As String
        ' The print title joins the report name, the form text, the date range and the tab
        ' caption.
        Dim mBarra As GridPrinter = New GridPrinter(mLista, Me.mPerfilReporte.NombreReporte & "> Tipo Bitácora >" & Me.Text & " >" & vbTab & Me.DateRangePicker.RangoFecha & "-" & CType(mLista.Parent, TabPage).Text, Me.Empresa, True, mAcciones, mOcultasProfundidad, False)
        With mBarra
            Try
                .PrintOrPreview(AddressOf Me.GeneralHabilitado, Me)
            Finally
                ' The printer is disposed even when printing throws.
                .Dispose()
            End Try
        End With
    End Sub

    Private Sub QuitarTotales()
        'Quito la última línea de la tabla de detalles
        If Me.GridRecords.RowCount > 0 Then
            ' The summary grid's last row is the sum line added by AgregarTotales, so dropping one
            ' row removes it.
            Me.GridRecords.RowCount -= 1
        End If
        Dim mFiltro As celTotalFiltro
        For Each mFiltro In Me.mFiltros
            mFiltro.Reiniciar()
        Next
    End Sub

    Private Sub PerfilReporte_CambiarReporte(ByVal HayReporte As Boolean, ByVal IDReporte As Long)
        ' With no report to switch to, this form refreshes its header and lists and queries again
        ' if the report has a name. Otherwise a new instance opens with the negated report id,
        ' which CargarOpciones negates back.
        If Not HayReporte Then
            AppGlobals.SetPanelValue(Me.ObtenerPanelCabecera().Controls.Item(StringDecoder.GetString(-943674371)), StringDecoder.GetString(-943628425), Me.mPerfilReporte.NombreReporte, 0)
            Me.RecargarListas()
            If Me.mPerfilReporte.NombreReporte <> String.Empty Then
                Me.Consultar()
            End If
        Else
            AppGlobals.OpenFormByName("frm_rBitacora", Me.Empresa, -1 * IDReporte, 0, 0, 0, 0, dcTipoObjeto.Numero, Nothing, Nothing, Nothing, Nothing, False, 0, 0, 0)
        End If
    End Sub

    Private Sub PerfilReporte_Modificado(ByVal mModificado As Boolean)
        ' The save button is enabled only while the profile has unsaved changes.
        AppGlobals.Functions.BotonEnabled(Me.ToolStripMain, "tlbGuardarReporte", mModificado)
    End Sub

    Private Sub SearchBox_Buscar(ByRef mLista As System.Windows.Forms.DataGridView, ByRef mBarra As System.Windows.Forms.ToolStrip) Handles SearchBox.Buscar
        ' Hands the search box the grid of the selected tab and the toolbar through ByRef.
        mLista = Me.ListaActual(False)
        mBarra = Me.ToolStripMain
    End Sub

    Private Sub TabsMain_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabsMain.Click
        AppGlobals.Functions.DarFoco(Me.TabsMain.SelectedTab.Controls.Item(0), False)
        Me.SearchBox.Borrar(String.Empty)
        Me.SearchBox.MostrarTodo(Me.ListaActual(False))
        With Me.ListaActual(False)
            ' Switching the scrollbars off and on again makes the grid rebuild them for the newly
            ' shown tab.
            .ScrollBars = ScrollBars.None
            .ScrollBars = ScrollBars.Both
        End With

        With Me.ListaActual(False)
            If .SelectedRows.Count > 0 Then
                Dim mIndice As Integer
                ' FirstDisplayedCell only accepts a visible cell, so the first visible cell of the
                ' selected row is searched for.
                For mIndice = 0 To .ColumnCount - 1
                    If .SelectedRows.Item(0).Cells.Item(mIndice).Visible = True Then
                        .FirstDisplayedCell = .SelectedRows.Item(0).Cells.Item(mIndice)
                        Exit For
                    End If
                Next mIndice
            End If
        End With
    End Sub

    Private Sub ListaColumnas_UnSeleccionado(ByVal mLista As DrataLor.ocxListaComando, ByVal mIndice As Long, ByVal Selected As Boolean, ByVal Valor As String)
        ' Only the "5610" list drives column visibility; mIndice is the column Index stored as the
        ' item's value.
        Select Case mLista.Name
            Case "5610"
                Dim mFiltro As celTotalFiltro
                For Each mFiltro In Me.mFiltros
                    With mFiltro.Filtro.Columns.Item(CInt(mIndice))
                        ' The column is assigned only when its visibility actually changes.
                        If .Visible <> Selected Then
                            .Visible = Selected
                        End If
                    End With

                Next mFiltro
        End Select
    End Sub

    Private Sub AgruparResumen()
        Dim mTotalRegistros As Integer = 0
        Dim mFiltro As celTotalFiltro
        ' Counts data rows across groups, skipping the summary itself; RowCount - 1 leaves out
        ' each group's sum line.
        For Each mFiltro In Me.mFiltros
            With mFiltro
                If .NombreFiltro = "Suspendido" Then Continue For
                mTotalRegistros += .Filtro.RowCount - 1
            End With
        Next
        If mTotalRegistros < 0 Then
            mTotalRegistros = 0
        End If
        Dim mImagen As Image = AppGlobals.Functions.IconosEstado.Images.Item("x1")


        Dim mEstilos As New DataGridViewCellStyle
        Dim mEstiloPadre As New DataGridViewCellStyle

        With mEstilos
            .Font = New Font(Me.GridRecords.ColumnHeadersDefaultCellStyle.Font, FontStyle.Bold)
            .BackColor = AppGlobals.ColorPalette.FondoPrincipal
            .ForeColor = AppGlobals.ColorPalette.TextoPrincipal
            .SelectionBackColor = AppGlobals.ColorPalette.FondoPrincipal
            .SelectionForeColor = AppGlobals.ColorPalette.TextoPrincipal
        End With
        With mEstiloPadre
            .Font = New Font(Me.GridRecords.ColumnHeadersDefaultCellStyle.Font, FontStyle.Bold)
        End With

        AppGlobals.Functions.IniciarProgreso(1, True, mTotalRegistros, Me.FindForm)
        Dim mIndice As Integer
        Dim mIndiceColumna As Integer
        With Me.ObtenerFiltro("Suspendido", AppGlobals.Variables.MostrarSistema("txt_vacio", 54), 0)
            .Cont = -1
            ' The summary grid is pre-sized to the total row count and grown further whenever Cont
            ' passes its end.
            .Filtro.RowCount = mTotalRegistros
            For Each mFiltro In Me.mFiltros
                If mFiltro.NombreFiltro <> "Suspendido" Then
                    .Cont += 1
                    If .Filtro.RowCount < .Cont + 1 Then
                        .Filtro.RowCount = .Cont + 1
                    End If
                    ' Each group starts with a bold header row whose cells are emptied, with the
                    ' tab caption in txt_Objeto.
                    .Filtro.Rows.Item(.Cont).DefaultCellStyle = mEstilos
                    With .Filtro.Rows.Item(.Cont).Cells
                        For mIndice = 0 To mFiltro.Filtro.ColumnCount - 1
                            .Item(mIndice).Style = mEstilos
                            .Item(mIndice).Value = String.Empty
                        Next mIndice
                        .Item("txt_Objeto").Value = mFiltro.Tab.Text
                    End With
                    ' Room is made for the group's rows, including its sum line, before they are
                    ' copied.
                    .Filtro.RowCount += mFiltro.Filtro.RowCount
                    Dim mFilaDatos As DataGridViewRow
                    For Each mFilaDatos In mFiltro.Filtro.Rows
                        AppGlobals.Functions.Avanzar()
                        .Cont += 1
                        With .Filtro.Rows.Item(.Cont)
                            .Tag = mFilaDatos.Tag
                            For mIndiceColumna = 0 To mFilaDatos.Cells.Count - 1
                                .Cells.Item(mIndiceColumna).Value = mFilaDatos.Cells.Item(mIndiceColumna).Value
                                .Cells.Item(mIndiceColumna).Tag = mFilaDatos.Cells.Item(mIndiceColumna).Tag
                            Next mIndiceColumna
                            ' Only the group's last row, its sum line, keeps its cell styles;
                            ' other rows copy values and tags only.
                            If mFilaDatos.Index = mFiltro.Filtro.RowCount - 1 Then
                                For mIndiceColumna = 0 To mFilaDatos.Cells.Count - 1
                                    .Cells.Item(mIndiceColumna).Style = mFilaDatos.Cells.Item(mIndiceColumna).Style
                                Next mIndiceColumna
                            End If
                        End With
                    Next mFilaDatos
                    ' A blank row follows each group. Example: one group with 3 data rows plus a
                    ' sum line uses rows 0 to 4 and a blank row 5, so RowCount becomes 6.
                    .Cont += 1
                    .Filtro.RowCount = .Cont + 1
                    With .Filtro.Rows.Item(.Cont).Cells
                    End With
                End If
            Next mFiltro

            If .Cont < 0 Then .Cont = 0
            ' Cont points at the last blank row, so setting RowCount to Cont drops it (6 becomes 5
            ' in the example). With no groups Cont is set to 0 and the grid is left empty.
            .Filtro.RowCount = .Cont

            AppGlobals.Functions.AgregarLineaSuma(.Filtro, "txt_Objeto", 0, mEstilos)
            Dim mApartado() As String = {}
            ' The summary's sum line receives the total data row count.
            AppGlobals.Functions.ProcesarColumnaSuma(.Filtro, mApartado, .Filtro.RowCount - 1, "txt_Objeto", mTotalRegistros, Nothing)

        End With
        AppGlobals.Functions.TerminarProgreso()
    End Sub

    Protected Overrides Sub frmDatos_FormClosing(sender As System.Object, e As System.Windows.Forms.FormClosingEventArgs)
        ' Closing is cancelled when the profile does not confirm.
        If Me.mPerfilReporte.ConfirmarReporte() = False Then
            e.Cancel = True
            Return
        End If
        ' A report without a name is saved before the base class closes the form.
        If Me.mPerfilReporte.NombreReporte.Length = 0 Then
            Me.mPerfilReporte.GuardarReporte()
        End If

        MyBase.frmDatos_FormClosing(sender, e)
    End Sub

    Private Sub TimerLocation_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles TimerLocation.Tick
        ' The timer stops first, so the location window opens once per pause in clicking rather
        ' than on every tick.
        Me.TimerLocation.[Stop]()
        Me.AbrirVentanaUbicacion(True)
    End Sub

End Class
