' Report screen that lists service events (ComEventoServicio rows with Seguimiento = 6) for the
' current company and date range, split into one result tab per group. Cargar builds the screen
' once through PrepararPantalla, which wires the toolbar, the command lists, the date selector and
' a frmPerfilreporte that stores every filter value. Filtro reads those values back from the
' profile and builds and runs the SQL. It places each row in a celTotalFiltro tab obtained from
' the NuevoFiltro function and kept in colFiltros under its key. After the loop, tabs not touched
' in that run are discarded, TotalFiltro adds sum lines, and GenerarTotal can merge all groups
' into a Total tab. Loading another profile goes through CambiarReporte, which reloads the
' controls and reruns Filtro; BorrarPrincipal undoes the handlers and disposes the lists.
Imports System.Windows.Forms
Imports DrataLor
Imports objFichas
''' <summary>
''' Form built on a base class whose Cargar, BotonClick, FichaClick, BorrarPrincipal and closing
''' hooks it overrides.
''' </summary>
Public Class frm_rEventoServicio
    Private lstCodigo As ocxListaComando
    Private lstTipoEvento As ocxListaComando
    Private lstColumnas As ocxListaComando
    Private lstGrupo As ocxListaComando
    ''' <summary>
    ''' Holds one celTotalFiltro per result tab, keyed by its group key with spaces turned into
    ''' underscores. It is a 1-based VB Collection, created in PrepararPantalla.
    ''' </summary>
    Private colFiltros As Collection
    ''' <summary>
    ''' This and the next four fields hold the sort option, dates, customer option and term type of
    ''' the previous Filtro run. Filtro compares them to decide whether every tab must be dropped;
    ''' they start at their type defaults.
    ''' </summary>
    Private UltimoOrden As Integer
    Private UltimaFechaIni As DateTime
    Private UltimaFechaFin As DateTime
    Private UltimoCliente As Integer
    Private UltimoPlazo As Integer
    Private PerfilReporte As frmPerfilreporte
    ''' <summary>
    ''' Profile name passed to PerfilReporte.Cargar, which picks which stored report profiles this
    ''' form works with.
    ''' </summary>
    Private NombrePerfil As String = "EventoServicio"
    Private TipoPerfil As Byte = 0

    Public Overrides Sub Cargar(ByVal mIndice As Long, ByVal mEmpresa As Long, ByVal Opcion1 As Long, ByVal Opcion2 As Long, ByVal Opcion3 As Long, ByVal Opcion4 As Long, _
                                ByVal mTipoObjetoPropietario As Estructuras.dcTipoObjeto, ByVal mLineaFlujoTrabajo As clsLineaFlujoTrabajo)
        MyBase.Cargar(mIndice, mEmpresa, Opcion1, Opcion2, Opcion3, Opcion4, mTipoObjetoPropietario, mLineaFlujoTrabajo)

        ' The fourth option chooses the profile type; it must fit in a Byte (0 to 255).
        TipoPerfil = CType(Opcion4, Byte)


        ' Must run before the header update below, because PrepararPantalla is where PerfilReporte
        ' is created.
        PrepararPantalla(0)
        TerminarCarga(False)
        ObtenerPanelCabecera().Height = 65
        BuildSidebarPanel(ObtenerPanelCabecera(), 1)
        ' Looks up a header control and field by names supplied by StringDecoder and shows the
        ' current profile's report name there; CambiarReporte repeats the same call after a
        ' profile change.
        SetPanelValue(ObtenerPanelCabecera().Controls.Item(StringDecoder.GetString(-943674371)), StringDecoder.GetString(-943628425), PerfilReporte.NombreReporte, 0)
        OcultarConfig()
    End Sub

    Public Overrides ReadOnly Property Nombre() As String
        Get
            Return "frm_rEventoServicio"
        End Get
    End Property
    Protected Overrides Sub FichaClick(ByVal mBoton As String, ByVal IndiceContenido As Long, ByRef Cancelar As Boolean)
        ' Content index 1 is the tab added in PrepararPantalla; selecting it moves focus to the
        ' summary grid.
        Select Case IndiceContenido
            Case 1
                Functions.DarFoco(ResultGrid, False)
        End Select
        If Not GuardarVisible Then
            MostrarGuardar(True)
        End If
        MyBase.FichaClick(mBoton, IndiceContenido, Cancelar)
    End Sub
    ''' <summary>
    ''' Does its work only when Iniciado is 0, which is what Cargar passes.
    ''' </summary>
    Private Sub PrepararPantalla(ByVal Iniciado As Long)
        'Inicialización
        If Iniciado = 0 Then
            Dim Frm As Fichas = ObtenerFichas()
            ' Adds the single "Campo" content tab to the form's Fichas before they are set back.
            AddToolStripButtonFor(Nombre, Frm, "Campo", 1, "Campo", String.Empty, 1, Nothing, Nothing, 1)
            EstablecerFichas(Frm)

            'Cargamos los datos de la empresa
            Variables.MostrarDatosEmpresa(Connection, _datosEmpresa, Empresa, False)

            'Cargamos la barra de botones
            If ToolBar.Items.Count = 0 Then
                ' The Items.Count guard keeps the buttons from being added a second time.
                ' BotonClick dispatches on the button names given here, not on the captions.
                AddToolStripSeparator(ToolBar, "Sep1", String.Empty)

                AddToolStripButton(String.Empty, ToolBar, "Filtrar", 33, "Filtrar", String.Empty, 0, AddressOf BarraBotonClick, String.Empty, 1)

                AddToolStripButton(String.Empty, ToolBar, "Nuevo", 14, "Nuevo evento", String.Empty, 0, AddressOf BarraBotonClick, String.Empty, 1)

                AddToolStripSeparator(ToolBar, "Sep2", String.Empty)

                AddToolStripButton(Nombre, ToolBar, "Abrir", 1, "Abrir evento", String.Empty, 0, AddressOf BarraBotonClick, String.Empty, 1)

                AddToolStripSeparator(ToolBar, "Sep3", String.Empty)

                AddToolStripButton(String.Empty, ToolBar, "Listado", 15, "Listado", String.Empty, 0, AddressOf BarraBotonClick, String.Empty, 1)
                AddToolStripSeparator(ToolBar, "Sep4", String.Empty)

                AddReportMenuItems(ToolBar, AddressOf BarraBotonClick, String.Empty)

                ' The "Esp. al que hace referencia" button prints the selected grid through
                ' Imprimir.
                AddToolStripButton(String.Empty, ToolBar, "Esp. al que hace referencia", 31, "Esp. al que hace referencia", String.Empty, 0, AddressOf BarraBotonClick, String.Empty, 1)
                AddToolStripSeparator(ToolBar, "Sep5", String.Empty)

                ' The three buttons that follow pass "Anterior" where the others pass an empty
                ' string, tying them to this button, which has no click handler of its own.
                AddToolStripButton(String.Empty, ToolBar, "Anterior", 51, String.Empty, String.Empty, 0, Nothing, String.Empty, 2)
                ' In BotonClick, "C. Contrato" opens a saved profile, "C. Servicio" saves the
                ' current one and "Nueva Oportunidad" saves it under a new name.
                AddToolStripButton(String.Empty, ToolBar, "C. Contrato", 34, "Editar", String.Empty, 0, AddressOf BarraBotonClick, "Anterior", 3)
                AddToolStripSeparator(ToolBar, "Sep6", "Anterior")
                AddToolStripButton(String.Empty, ToolBar, "C. Servicio", 6, "Orden", String.Empty, 0, AddressOf BarraBotonClick, "Anterior", 3)
                AddToolStripButton(String.Empty, ToolBar, "Nueva Oportunidad", 35, String.Empty, String.Empty, 0, AddressOf BarraBotonClick, "Anterior", 3)

            End If
            ' Moves every panel whose name contains "pnlFondo" from the form into BottomPanel,
            ' hidden, so BotonAplicado can show them as pop-ups. Reparenting removes the control
            ' from Me.Controls and shifts later items down one slot, so the index is stepped back
            ' to visit the same slot again. For example, with panels at 2 and 3, moving the one at
            ' 2 puts the old 3 at 2, and iE goes 2 to 1 to 2.
            Dim Ctl As Control
            Dim iE As Integer = 0
            While iE <= Me.Controls.Count - 1
                Ctl = Me.Controls(iE)
                If TypeOf Ctl Is Panel AndAlso Ctl.Name.Contains("pnlFondo") Then
                    Ctl.BackColor = ColorPalette.FondoMarco
                    Ctl.Parent = BottomPanel
                    Ctl.Hide()
                    Ctl.BringToFront()
                    iE = iE - 1
                End If
                iE = iE + 1
            End While

            ' Handlers are attached before Cargar and CargarReporte so that events raised while
            ' loading reach this form.
            PerfilReporte = New frmPerfilreporte
            AddHandler PerfilReporte.GeneralHabilitado, AddressOf GeneralHabilitado
            AddHandler PerfilReporte.CambiarReporte, AddressOf CambiarReporte
            AddHandler PerfilReporte.Modificado, AddressOf Modificado
            PerfilReporte.Cargar(NombrePerfil, Empresa, TipoPerfil)
            ' The report index arrives negated: CambiarReporte opens a new instance with
            ' -IndiceReporte. For example, profile 7 is opened with Indice -7 and loaded here as
            ' 7.
            PerfilReporte.CargarReporte(-Indice)

            SearchBox.Cargar(True)

            With BottomCommands
                .Iniciar(My.Application.Info, Empresa, Nombre, BottomPanel, tltAyuda)
                .AgregarComando("ocxMenu", 1, 100, String.Empty)
                ' The returned lists are kept in fields because Filtro builds SQL from their
                ' selections and BorrarPrincipal disposes them.
                lstCodigo = .AgregarComando(AddressOf GeneralHabilitado, "Itm_Code", 2, Estructuras.tsgTipoSeleccion.tsgTFConMAniol, String.Empty, True, PerfilReporte, 120, String.Empty, False)
                lstTipoEvento = .AgregarComando(AddressOf GeneralHabilitado, "Tipo_Evento", 3, Estructuras.tsgTipoSeleccion.tsgTDFecha, String.Empty, False, PerfilReporte, 100, String.Empty, False)
                lstColumnas = .AgregarComando(AddressOf GeneralHabilitado, "Columnas", 6, Estructuras.tsgTipoSeleccion.tsgTDFecha, String.Empty, False, PerfilReporte, 100, String.Empty, False)
                .AgregarComando("Calcular", 5, 120, String.Empty)

                ' Unchecking or checking a column in the "Columnas" list shows or hides that
                ' column in every tab through TipoFechaBusqueda; the handler is removed in
                ' BorrarPrincipal.
                AddHandler lstColumnas.UnSeleccionado, AddressOf TipoFechaBusqueda
            End With
            With TopCommands
                ' Uses Me.Name where BottomCommands uses Nombre, and hosts its pop-ups in the same
                ' BottomPanel.
                .Iniciar(My.Application.Info, Empresa, Me.Name, BottomPanel, tltAyuda)
                .AgregarComando("Cliente", 4, 120, String.Empty)
                lstGrupo = .AgregarComando(AddressOf GeneralHabilitado, "Grupo", 7, Estructuras.tsgTipoSeleccion.tsgTEnum, String.Empty, False, PerfilReporte, 100, String.Empty, False)
            End With
            DateSelector.Iniciar(My.Application.Info, Empresa, PerfilReporte, String.Empty, False)
            DateSelector.Cargar(DatePanel)

            ResultTabs.TabPages.Item("TabPage1").Text = Languages.MensajePantallaReferencia(Nombre, "TabControl1", 1, String.Empty)

            ' The summary grid has only these two columns; TotalFiltro sums "Imp.Venta" and
            ' EliminaYRellenaFiltro trims its last row.
            AddGridColumn(Nombre, ResultGrid, "Referencia", 0, 200, DataGridViewContentAlignment.MiddleRight, Estructuras.tvTipoCampo.tvcTexto, 0, String.Empty)
            AddGridColumn(Nombre, ResultGrid, "Imp.Venta", 8, 60, DataGridViewContentAlignment.MiddleRight, Estructuras.tvTipoCampo.tvcImporte, 0, String.Empty)

            CustomerCode.Iniciar(Connection, My.Application.Info, Empresa, Estructuras.dcTipoObjeto.Sede, False, False)
            CustomerCode.MostrarRazonSocial = True
            ' This no-argument NuevoFiltro only sets the radio buttons and customer from the
            ' profile, so it can run before colFiltros exists.
            NuevoFiltro()
            colFiltros = New Collection

            ' Fills the column list from a throwaway "Filtrar" tab built by the NuevoFiltro
            ' function, then drops that tab with EliminarFiltros(True). Each item's key is the
            ' column index. NuevoFiltro and TipoFechaBusqueda use that index to reach columns, so
            ' the column order in NuevoFiltro defines what each stored choice means.
            With lstColumnas
                .IniciarCargaManual()
                Dim FiltroGeneral As Estructuras.celTotalFiltro = NuevoFiltro("Filtrar", String.Empty)
                Dim NombreColumna As String

                'Columna de total
                For Each Columna As DataGridViewColumn In FiltroGeneral.Filtro.Columns
                    NombreColumna = Columna.HeaderText
                    ' Columns with an empty header are not offered in the list.
                    If NombreColumna.Length > 0 Then
                        .AgregarElementoManual(Columna.Index, NombreColumna, 0)
                    End If
                Next

                EliminarFiltros(True)
                .TerminarCargaManual()
            End With
            ' Fixed event-type list: one entry keyed -2 with a system text, then codes 6, 3, 1, 2
            ' and 8 in this order. Filtro turns the selection into a condition on
            ' eds.IDTipoEvento.
            With lstTipoEvento
                .IniciarCargaManual()
                .AgregarElementoManual(-2, Variables.MostrarSistema("Texto", 40), 0)
                .AgregarElementoManual(6, Variables.MostrarTipoEvento(6), 0)
                .AgregarElementoManual(3, Variables.MostrarTipoEvento(3), 0)
                .AgregarElementoManual(1, Variables.MostrarTipoEvento(1), 0)
                .AgregarElementoManual(2, Variables.MostrarTipoEvento(2), 0)
                .AgregarElementoManual(8, Variables.MostrarTipoEvento(8), 0)
                .TerminarCargaManual()
            End With

            ' The profile watches the radio buttons in both panels. EstadoGuardar(False) comes
            ' last so that setup itself does not leave the profile marked as changed.
            PerfilReporte.AgregarEventos(FilterGroup)
            PerfilReporte.AgregarEventos(OptionsPanel)
            PerfilReporte.EstadoGuardar(False)
        End If
    End Sub
    ''' <summary>
    ''' Called by CambiarReporte after another profile is loaded, so every list, the dates and the
    ''' radio buttons show that profile's stored values.
    ''' </summary>
    Private Sub Recargar()
        lstTipoEvento.Recargar()
        lstCodigo.Recargar()
        lstColumnas.Recargar()
        lstGrupo.Recargar()
        DateSelector.Recargar()
        NuevoFiltro()
    End Sub
    ''' <summary>
    ''' Checks the radio button whose numeric Tag equals the stored "Ordenado por" value (default 1)
    ''' and, in OptionsPanel, the one matching "Cliente" (default 1). Every RadioButton there needs
    ''' a Tag that CInt can convert.
    ''' </summary>
    Private Sub NuevoFiltro()
        For Each itmRadio As Control In FilterGroup.Controls
            If TypeOf itmRadio Is RadioButton AndAlso CInt(PerfilReporte.LeerValor("Ordenado por", 1)) = CInt(itmRadio.Tag) Then
                CType(itmRadio, RadioButton).Checked = True
            End If
        Next
        For Each itmRadio As Control In OptionsPanel.Controls
            If TypeOf itmRadio Is RadioButton AndAlso CInt(PerfilReporte.LeerValor("Cliente", 1)) = CInt(itmRadio.Tag) Then
                CType(itmRadio, RadioButton).Checked = True
            End If
        Next
        CustomerCode.IndiceCliente = CLng(PerfilReporte.LeerValor("UnCliente", 0))
        ' The profile-saving button is hidden while the profile is read-only.
        Functions.BotonVisible(ToolBar, "C. Servicio", Not PerfilReporte.ModoLectura, False)
    End Sub
    Protected Overrides Sub BotonClick(ByVal mNombre As String, ByVal IndiceContenido As Long)
        ' Click events can still arrive after the form is disposed; they are ignored.
        If Me.IsDisposed Then Exit Sub
        MyBase.BotonClick(mNombre, IndiceContenido)
        Select Case mNombre
            Case "Listado"
                Filtro()
            Case "Abrir"
                ' "Abrir" and "Nuevo" use GrillaSeleccionada(True), so they act only on a group
                ' tab whose grid Tag is 1. The copy and print cases accept any grid, including the
                ' summary.
                If GrillaSeleccionada(True) IsNot Nothing Then
                    Ir_Campo(GrillaSeleccionada(True))
                End If
            Case "Nuevo"
                If GrillaSeleccionada(True) IsNot Nothing Then
                    AbrirEvento(GrillaSeleccionada(True))
                End If
            Case "CopiarCabeceras"
                If GrillaSeleccionada(False) IsNot Nothing Then
                    Functions.CopiarListado(GrillaSeleccionada(False), True, True)
                End If
            Case "CopiarDatos"
                If GrillaSeleccionada(False) IsNot Nothing Then
                    Functions.CopiarListado(GrillaSeleccionada(False), False, False)
                End If
            Case "CopiarDatosCabeceras"
                If GrillaSeleccionada(False) IsNot Nothing Then
                    Functions.CopiarListado(GrillaSeleccionada(False), False, True)
                End If
            Case "Esp. al que hace referencia"
                If GrillaSeleccionada(False) IsNot Nothing Then
                    Imprimir(GrillaSeleccionada(False))
                End If
            Case "Filtrar"
                ' Returns to the first tab page.
                ResultTabs.SelectedTab = ResultTabs.TabPages.Item(0)
            Case "C. Contrato"
                'Mostramos los datos de perfil de reporte guardados
                PerfilReporte.AbrirReporte(Me)
            Case "C. Servicio"
                PerfilReporte.GuardarReporte()
            Case "Nueva Oportunidad"
                PerfilReporte.GuardarComo(Me, True)
        End Select
    End Sub
    ''' <summary>
    ''' Shared by ResultGrid and every tab grid, since NuevoFiltro attaches it to each one. RowIndex
    ''' -1 is the header row.
    ''' </summary>
    Private Sub ResultGrid_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles ResultGrid.CellDoubleClick
        If e.RowIndex < 0 Then Exit Sub
        Dim dgCampo As String = CType(sender, DataGridView).Columns.Item(e.ColumnIndex).Name
        ' Tests the grid of the selected tab rather than sender. Tag 1 marks a group list, so the
        ' event is opened there. Otherwise this is the summary, where a row's Tag holds the
        ' colFiltros key of the tab to switch to.
        If CType(GrillaSeleccionada(False).Tag, Byte) = 1 Then
            Ir_Campo(GrillaSeleccionada(False))
        Else
            Dim TagLineas As Object
            TagLineas = CStr(ResultGrid.Rows(e.RowIndex).Tag)
            If TagLineas Is Nothing Then Exit Sub
            ' Rows with no key, such as the sum line, do nothing.
            If CStr(TagLineas).Length = 0 Then Exit Sub

            ResultTabs.SelectedTab = CType(colFiltros.Item(CType(TagLineas, String)), Estructuras.celTotalFiltro).Tab
        End If
    End Sub
    ''' <summary>
    ''' Also attached to every tab grid. Enter opens the selected event, and SuppressKeyPress stops
    ''' the DataGridView from moving to the next row.
    ''' </summary>
    Private Sub ResultGrid_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ResultGrid.KeyDown
        Select Case e.KeyCode
            Case Keys.Return
                If GrillaSeleccionada(True) IsNot Nothing Then
                    Ir_Campo(GrillaSeleccionada(True))
                End If
                e.SuppressKeyPress = True
        End Select
    End Sub
    Protected Overrides Sub BorrarPrincipal()
        ' Nothing was wired if loading did not finish.
        If Not Cargado Then Exit Sub

        ' Tear-down follows the reverse of PrepararPantalla: profile watchers and events first,
        ' then the tabs, then the command lists.
        PerfilReporte.QuitarEventos(FilterGroup)
        PerfilReporte.QuitarEventos(OptionsPanel)
        RemoveHandler PerfilReporte.GeneralHabilitado, AddressOf GeneralHabilitado
        RemoveHandler PerfilReporte.CambiarReporte, AddressOf CambiarReporte
        RemoveHandler PerfilReporte.Modificado, AddressOf Modificado
        PerfilReporte.Dispose()

        RemoveHandler lstColumnas.UnSeleccionado, AddressOf TipoFechaBusqueda
        ' Must run before the lists are cleared, while colFiltros and its grids still exist, so
        ' each grid's handlers get removed.
        EliminarFiltros(True)
        lstTipoEvento.Dispose()
        lstColumnas.Dispose()
        lstGrupo.Dispose()
        lstTipoEvento = Nothing
        lstCodigo = Nothing
        lstColumnas = Nothing
        lstGrupo = Nothing
        MyBase.BorrarPrincipal()
    End Sub
#Region "Copiado de m_General"
    Private Sub BotonAplicado2(ByVal e_Boton As String) Handles BottomCommands.BotonAplicado
        ' Shows the pop-up panel of the applied command. A panel named "pnlFondo" plus the command
        ' name must exist in BottomPanel, because the first match is taken directly.
        Dim PanelBoton As Control = BottomPanel.Controls.Find("pnlFondo" & e_Boton, False)(0)
        PanelBoton.Select()
        ' The position comes from BottomCommands and depends on the panel width.
        Dim nPos As Point = BottomCommands.Posicion(e_Boton, PanelBoton.Width)

        If PanelBoton IsNot Nothing Then
            PanelBoton.Location = nPos
            PanelBoton.Show()
            PanelBoton.BringToFront()
        End If
    End Sub
    Private Sub BotonAplicado(ByVal e_Boton As String) Handles TopCommands.BotonAplicado
        Dim PanelBoton As Control = BottomPanel.Controls.Find("pnlFondo" & e_Boton, False)(0)
        PanelBoton.Select()
        ' Same as BotonAplicado2, except that the position comes from TopCommands.
        Dim nPos As Point = TopCommands.Posicion(e_Boton, PanelBoton.Width)

        If PanelBoton IsNot Nothing Then
            PanelBoton.Location = nPos
            PanelBoton.Show()
            PanelBoton.BringToFront()
        End If
    End Sub
    Protected Overrides Function AplicacionTecla(ByVal mControl As Control, ByVal keydata As System.Windows.Forms.Keys) As Boolean
        Select Case keydata
            ' Escape hides every pop-up and also clears the last-shown command of both bars;
            ' returning True marks the key as handled.
            Case Keys.Escape
                OcultarTodo(True)
                Return True
        End Select
        Return MyBase.AplicacionTecla(mControl, keydata)
    End Function
    Private Sub OcultarTodo() Handles TopCommands.OcultarTodo, BottomCommands.OcultarTodo
        ' Hides the pop-ups but keeps each bar's last-shown command.
        OcultarTodo(False)
    End Sub
    Private Sub OcultarTodo(ByVal TodoTipoFecha As Boolean)
        Dim PanelBoton As Control
        ' Only hiding happens here, so the collection does not change and a For Each is enough,
        ' unlike the reparenting loop in PrepararPantalla.
        For Each PanelBoton In BottomPanel.Controls
            If TypeOf PanelBoton Is Panel Then
                If PanelBoton.Name.Contains("pnlFondo") Then
                    PanelBoton.Hide()
                End If
            End If
        Next
        If TodoTipoFecha Then
            BottomCommands.UltimoMostrado = String.Empty
            TopCommands.UltimoMostrado = String.Empty
        End If
    End Sub
#End Region
#Region "Funciones especificas"

    Private Sub Filtro()
        ' Pop-ups exist only once the form has finished loading.
        If Cargado Then OcultarTodo(True)
        Dim Referencia As String()
        Dim fila As DataRow
        Dim grdFila As DataGridViewCellCollection
        Dim OrdenSQL As String, FiltroSQL As String
        Dim GrupoFiltro As Estructuras.celTotalFiltro
        Dim Orden As Integer
        Dim Importe2 As String
        Dim FechaIniPeriodo As Date
        Dim Cliente As Integer, tFila As Integer
        Dim Tipo_Validacion As String, Referencia1 As String, Tipo_Evento As String
        Dim FechaFinPeriodo As Date
        ' Every filter value comes from the profile, except the two dates, which come from
        ' DateSelector.
        Dim TipoPlazo As Integer = CInt(PerfilReporte.LeerValor("TipoPlazo", 1))
        Orden = CInt(PerfilReporte.LeerValor("Ordenado por", 1))
        Cliente = CInt(PerfilReporte.LeerValor("Cliente", 1))
        FechaIniPeriodo = DateSelector.FechaIni
        FechaFinPeriodo = DateSelector.FechaFin

        'Realizamos la comprobación para borrar los datos del formulario para cada nuevo filtro.
        If UltimoOrden <> Orden Or UltimoPlazo <> TipoPlazo Or Not FechaIniPeriodo = UltimaFechaIni Or Not FechaFinPeriodo = UltimaFechaFin Or Not Cliente = UltimoCliente Then
            EliminarFiltros(True)
        End If
        UltimoOrden = Orden
        UltimaFechaIni = FechaIniPeriodo
        UltimaFechaFin = FechaFinPeriodo
        UltimoCliente = Cliente
        UltimoPlazo = TipoPlazo

        ' Clears the previous summary sum row and resets the kept tabs before they are refilled.
        EliminaYRellenaFiltro()



        Dim GrupoSQL As String, ClienteSQL As String
        Dim txtSQL As String


        ' The two state icons are fetched once per run and shared by every row.
        Dim eImo As Image = Functions.IconosEstado.Images.Item("NoValidado")
        Dim ValImo As Image = Functions.IconosEstado.Images.Item("Validado")

        ' Creating or fetching the Total tab before the rows marks it as used this run, so
        ' EliminarFiltros(False) keeps it for GenerarTotal.
        If Not Orden = 1 Then
            'Total
            NuevoFiltro("Total", Variables.MostrarSistema("Texto", 54))
        End If
        ' Options 4, 5 and 6 add a leading sort key; any other option leaves " ORDER BY ,
        ' eds.Fecha", which the Replace turns into " ORDER BY eds.Fecha". For example, option 5
        ' gives " ORDER BY IOR, eds.Fecha".
        OrdenSQL = " ORDER BY "
        Select Case Orden
            Case 4
                OrdenSQL &= "eds.Fecha_P"
            Case 5
                OrdenSQL &= "IOR"
            Case 6
                OrdenSQL &= "TipoEvento"
        End Select
        OrdenSQL &= ", eds.Fecha"
        OrdenSQL = OrdenSQL.Replace(" ORDER BY , ", " ORDER BY ")

        ' Both fragments default to one space, because the SELECT pieces are joined with no
        ' separators of their own. That space keeps "WHERE eds.Seguimiento = 6" apart from "AND"
        ' when no customer clause is added.
        ClienteSQL = " "
        GrupoSQL = " "
        ' Customer option 2 limits the rows to the customer chosen in CustomerCode, whose index is
        ' written into the SQL as a number.
        If Cliente = 2 Then
            ClienteSQL = " AND eds.IDBeneficiario = " & CStr(CustomerCode.IndiceCliente) & " "
        End If
        FiltroSQL = " GROUP BY "
        ' When Seleccionado(-1) is False, a join to EmpresaGrupoServicio is added, with the fixed
        ' value 2 and the company, followed by the group condition from lstGrupo, and rows are
        ' grouped by event id.
        If lstGrupo.Seleccionado(-1) = False Then
            Referencia = New String(6) {}
            Referencia(0) = " INNER JOIN EmpresaGrupoServicio egs ON (egs.IDEntidad = eds.IDBeneficiario AND egs.IDEmpresaGrupoServicio = "
            Referencia(1) = CStr(2)
            Referencia(2) = " AND egs.IDEmpresa = "
            Referencia(3) = CStr(Empresa)
            Referencia(4) = ") "
            Referencia(5) = lstGrupo.FiltroSeleccionado("egs.IDGrupoServicio")
            Referencia(6) = " "
            GrupoSQL = String.Concat(Referencia)
            FiltroSQL &= ", eds.IDComEventoServicio"
        End If
        ' With grouping the text is " GROUP BY , eds.IDComEventoServicio", which becomes " GROUP
        ' BY eds.IDComEventoServicio". Without it, only " GROUP BY " is left and the clause is
        ' dropped.
        FiltroSQL = FiltroSQL.Replace(" GROUP BY , ", " GROUP BY ")
        If FiltroSQL = " GROUP BY " Then
            FiltroSQL = String.Empty
        End If

        ' The pieces are concatenated in order. The event-type fragment from FiltroSeleccionado
        ' follows the company number directly, and both dates are formatted by
        ' Functions.FechaMySQL and compared inclusively.
        Referencia = New String(14) {}
        Referencia(0) = "SELECT eds.IDComEventoServicio, eds.ReferenciaInterna AS Referencia, eds.NOrden, eds.Fecha, eds.Fecha_P, " & _
                        "eds.IDTipoEvento, eds.IDTipoEvento AS TipoEvento, eds.Concepto, eds.Validacion, i.NOrden AS IOR " & _
                        "FROM ComEventoServicio eds LEFT JOIN ComEventoServicioItem i ON eds.IDComEventoServicio = i.IDComEventoServicio"
        Referencia(1) = GrupoSQL
        Referencia(2) = "WHERE eds.Seguimiento = 6"
        Referencia(3) = ClienteSQL
        Referencia(4) = "AND eds.IDEmpresa = "
        Referencia(5) = CStr(Empresa)
        Referencia(6) = lstTipoEvento.FiltroSeleccionado("eds.IDTipoEvento")
        Referencia(7) = " AND (eds.Fecha >= "
        Referencia(8) = Functions.FechaMySQL(FechaIniPeriodo, True)
        Referencia(9) = " AND eds.Fecha <= "
        Referencia(10) = Functions.FechaMySQL(FechaFinPeriodo, True)
        Referencia(11) = ") "
        Referencia(12) = FiltroSQL
        Referencia(13) = " "
        Referencia(14) = OrdenSQL
        txtSQL = String.Concat(Referencia)

        ' Suspends layout on the summary and on every existing tab while rows are added; the
        ' matching RecorrerQueries(2) call comes at the end.
        RecorrerQueries(1)

        'Iniciamos las barras de progreso
        Functions.IniciarProgreso(1, True, 1, Me.FindForm())
        ' A one-step progress bar covers the query itself.
        Functions.Avanzar()
        Functions.MostrarMensajeAvance("Consultando eventos...")

        Using Tabla As DataTable = Connection.Consultar(txtSQL, True)
            ' Processing restarts the progress with one step per 200 rows, advanced on every 200th
            ' row. For example, 450 rows give Int(2.25) = 2 steps, advanced at rows 200 and 400;
            ' fewer than 200 rows give 0 steps.
            Functions.TerminarProgreso()
            Functions.IniciarProgreso(1, True, CInt(Int(Tabla.Rows.Count / 200)), Me.FindForm())
            Functions.MostrarMensajeAvance("Procesando eventos...")
            tFila = 0
            For Each fila In Tabla.Rows
                tFila = tFila + 1
                If (tFila Mod 200 = 0) Then
                    Functions.Avanzar()
                End If
                ' Reset for each row, so a row never lands in the previous row's tab.
                GrupoFiltro = Nothing
                ' NOrden is passed through LicenseManager.DecodeCipherText. The result is both the
                ' shown number and part of the group key for option 4.
                Referencia1 = LicenseManager.DecodeCipherText(CStr(fila.Item("NOrden")))
                Importe2 = String.Empty
                Tipo_Evento = Variables.MostrarTipoEvento(CByte(fila.Item("TipoEvento")))
                ' The TipoEvento column must fit in a Byte. A Validacion value of 1 counts as
                ' valid and any other value as not valid; the same test picks the state icon.
                Tipo_Validacion = String.Empty

                'Creamos la cadena para tipo de validacion
                If CByte(fila.Item("Validacion")) = 1 Then
                    Tipo_Validacion = "Válido"
                Else
                    Tipo_Validacion = "No válido"
                End If

                'Comprobamos los importes
                If Not fila.IsNull("IOR") Then
                    ' IOR is null when the LEFT JOIN finds no item row; system text 31 is shown
                    ' instead and, with option 5, becomes that group's key.
                    Importe2 = CStr(fila.Item("IOR"))

                Else
                    Importe2 = Variables.MostrarSistema("Texto", 31)
                End If

                ' The group key per sort option: 1 puts everything in one tab, 2 one tab per date,
                ' 3 one per month, 4 per reference plus decoded number, 5 per IOR text, 6 per
                ' event type. Option 3 joins month number and year with no separator.
                Select Case Orden
                    Case 1
                        GrupoFiltro = NuevoFiltro("Referencia", Variables.MostrarSistema("Texto", 36))
                    Case 2
                        GrupoFiltro = NuevoFiltro(CStr(CDate(fila.Item("Fecha"))), Functions.Formato(CDate(fila.Item("Fecha")), Estructuras.tvTipoCampo.tvcFecha, 0, True, False))
                    Case 3
                        GrupoFiltro = NuevoFiltro(CStr(CDate(fila.Item("Fecha")).Month) & CStr(CDate(fila.Item("Fecha")).Year), Format(CDate(fila.Item("Fecha")), "MMMMMM yyyy"))
                    Case 4
                        GrupoFiltro = NuevoFiltro(CStr(fila.Item("Referencia")) & Referencia1, Referencia1)
                    Case 5
                        GrupoFiltro = NuevoFiltro(Importe2, Importe2)
                    Case 6
                        GrupoFiltro = NuevoFiltro(Tipo_Evento, Tipo_Evento)
                End Select
                'Anyado una linea al listado
                With GrupoFiltro
                    With .Filtro
                        ' Growing RowCount by one appends a blank row, which is then filled cell
                        ' by cell through column names.
                        .RowCount = .RowCount + 1
                    End With
                    grdFila = .Filtro.Rows.Item(.Filtro.Rows.Count - 1).Cells
                    grdFila.Item("Referencia").Value = CStr(fila.Item("Referencia"))
                    grdFila.Item("NOrden").Value = Referencia1
                    ' Cell tags carry ids next to the shown text: the event id on NOrden and the
                    ' event type id on Tipo_Operacion.
                    grdFila.Item("NOrden").Tag = CLng(fila.Item("IDComEventoServicio"))
                    grdFila.Item("IOR").Value = Importe2
                    grdFila.Item("IOR").Tag = 1
                    grdFila.Item("Tipo_Operacion").Value = Tipo_Evento
                    grdFila.Item("Tipo_Operacion").Tag = CLng(fila.Item("IDTipoEvento"))
                    grdFila.Item("Tipo_TOperacion").Value = Tipo_Validacion
                    grdFila.Item("Fecha").Value = CDate(fila.Item("Fecha"))
                    grdFila.Item("Tipo_Servicio").Value = CDate(fila.Item("Fecha_P"))

                    If CByte(fila.Item("Validacion")) = 1 Then
                        grdFila.Item("Estado").Value = ValImo
                    Else
                        grdFila.Item("Estado").Value = eImo
                    End If

                    grdFila = Nothing
                    ' Each row adds one to the Col_New cell of the tab's Linea row, so that cell
                    ' ends as the row count of the group.
                    With .Linea.Cells
                        .Item("Col_New").Value = CInt(.Item("Col_New").Value) + 1
                    End With
                    ' The row Tag holds the event's Concepto value.
                    .Filtro.Rows(.Filtro.RowCount - 1).Tag = CLng(fila.Item("Concepto"))
                End With
            Next
        End Using
        Functions.TerminarProgreso()
        ' Drops the tabs that NuevoFiltro did not return during this run, then adds the sum lines.
        EliminarFiltros(False)
        TotalFiltro()

        ' Option 1 has a single group, so no Total tab is built for it.
        If Not Orden = 1 Then
            GenerarTotal()
        End If
        RecorrerQueries(2)
    End Sub

    ''' <summary>
    ''' Moves the selection in the selected group list one row up (Opcion 1) or down (Opcion 2) and
    ''' opens that row. Cancelar stays True whenever nothing moves, for example Opcion 1 with row 0
    ''' selected. Any other Opcion reopens the current row.
    ''' </summary>
    Private Sub EditarConsulta(ByVal Opcion As Byte, ByRef Cancelar As Boolean)
        Cancelar = True
        If GrillaSeleccionada(True) Is Nothing Then Exit Sub
        If GrillaSeleccionada(True).SelectedRows.Count = 0 Then Exit Sub

        'Avanzamos a la siguiente linea.
        Dim IndiceLinea As Integer = GrillaSeleccionada(True).SelectedRows(0).Index
        Select Case Opcion
            Case 1 'Upp
                If IndiceLinea - 1 < 0 Then Exit Sub
                IndiceLinea = IndiceLinea - 1
            Case 2 'Down
                If IndiceLinea + 1 > GrillaSeleccionada(True).RowCount - 1 Then Exit Sub
                IndiceLinea = IndiceLinea + 1
        End Select
        GrillaSeleccionada(True).SelectedRows(0).Selected = False
        GrillaSeleccionada(True).Rows.Item(IndiceLinea).Selected = True
        Ir_Campo(GrillaSeleccionada(True))
        Cancelar = False
    End Sub
    Private Sub AbrirEvento(ByVal dgvFiltro As DataGridView)
        ' An id of 0 from the "Marca" column means no event is selected. Otherwise a new
        ' "rEventoServicio" form is opened with option 2.
        Dim _Referencia As Long = Functions.ItemID(dgvFiltro, "Marca")
        If _Referencia = 0 Then Exit Sub
        OpenFormByName("rEventoServicio", Empresa, _Referencia, 2, 0, 0, 0, Estructuras.dcTipoObjeto.Ninguno, Nothing, Nothing, Nothing, Nothing, False, 0, 0, 0)
    End Sub
    Private Sub Ir_Campo(ByVal dgvFiltro As DataGridView)
        ' The opened form must be a frm_srCondicionContrato for the cast to succeed. It then
        ' receives the id read from the "Tipo_Evento" column.
        Dim _Referencia As Long = Functions.ItemID(dgvFiltro)
        If _Referencia = 0 Then Exit Sub
        Dim frm As frm_srCondicionContrato = CType(OpenFormByName("rCondicionContrato", Empresa, _Referencia, 0, 0, 0, 0, Estructuras.dcTipoObjeto.Ninguno, Nothing, Nothing, Nothing, Nothing, False, 0, 0, 0), frm_srCondicionContrato)
        frm.ApplyConditionIndex(Functions.ItemID(dgvFiltro, "Tipo_Evento"))
    End Sub
    Private Sub EliminarFiltros(ByVal Todos As Boolean)
        Dim _Filtro As Estructuras.celTotalFiltro
        Dim iEntidad As Integer = 1
        ' Walks the 1-based Collection by index. Removing an item shifts the later ones down, so
        ' the index is stepped back to recheck the same slot.
        While iEntidad <= colFiltros.Count
            _Filtro = CType(colFiltros.Item(iEntidad), Estructuras.celTotalFiltro)
            'Eliminamos los datos que pertenecen a la consulta anterior
            If Not _Filtro.Revisado Or Todos Then
                ' Handlers are detached before Dispose so the disposed grid is no longer tied to
                ' this form.
                RemoveHandler _Filtro.Filtro.CellDoubleClick, AddressOf ResultGrid_CellDoubleClick
                RemoveHandler _Filtro.Filtro.KeyDown, AddressOf ResultGrid_KeyDown
                _Filtro.Dispose()
                colFiltros.Remove(iEntidad)
                iEntidad = iEntidad - 1
            End If
            iEntidad = iEntidad + 1
        End While
        If Todos Then
            colFiltros.Clear()
            ResultGrid.Rows.Clear()
        End If
        Functions.LimpiarMemoria()
    End Sub

    Private Function NuevoFiltro(ByVal Referencia As String, ByVal titulo As String) As Estructuras.celTotalFiltro
        ' Empty keys and captions both fall back to system text 40.
        If Referencia.Length = 0 Then Referencia = Variables.MostrarSistema("Texto", 40)
        If titulo.Length = 0 Then titulo = Variables.MostrarSistema("Texto", 40)
        Referencia = Referencia.Replace(Chr(32), Chr(95))

        Dim itmNuevo As Estructuras.celTotalFiltro
        Dim itmMenuGV As ListViewItem
        ' A key that already exists returns the existing tab, so rows for a repeated key collect
        ' in one tab. The caption (titulo) is shown as given, while the key has spaces turned into
        ' underscores.
        If Not colFiltros.Contains(Referencia.Replace(Chr(32), Chr(95))) Then
            ' The new tab is built against ResultTabs and ResultGrid.
            itmNuevo = New Estructuras.celTotalFiltro(ResultTabs, ResultGrid, Referencia, titulo, -1)
            With itmNuevo

                ' Column order here fixes the indices that the "Columnas" list stores, since
                ' PrepararPantalla reads the list from a tab built by this code.
                .Filtro.Name = "dgvListado"
                AddGridColumn(Nombre, .Filtro, "Visible", 0, 16, DataGridViewContentAlignment.NotSet, Estructuras.tvTipoCampo.tvcCheck, 0, String.Empty)
                AddGridColumn(Nombre, .Filtro, "Referencia", 1, 80, DataGridViewContentAlignment.NotSet, Estructuras.tvTipoCampo.tvcTexto, 0, String.Empty)
                AddGridColumn(Nombre, .Filtro, "Marca", 2, 200, DataGridViewContentAlignment.NotSet, Estructuras.tvTipoCampo.tvcTexto, 0, String.Empty)
                AddGridColumn(Nombre, .Filtro, "Itm_Code", 3, 120, DataGridViewContentAlignment.NotSet, Estructuras.tvTipoCampo.tvcTexto, 0, String.Empty)

                AddGridColumn(Nombre, .Filtro, "Tipo_Evento", 4, 120, DataGridViewContentAlignment.NotSet, Estructuras.tvTipoCampo.tvcTexto, 0, String.Empty)
                AddGridColumn(Nombre, .Filtro, "Nueva", 5, 120, DataGridViewContentAlignment.NotSet, Estructuras.tvTipoCampo.tvcTexto, 0, String.Empty)
                AddGridColumn(Nombre, .Filtro, "Imp.Credito", 6, 90, DataGridViewContentAlignment.MiddleCenter, Estructuras.tvTipoCampo.tvcCantidad, 0, String.Empty)
                AddGridColumn(Nombre, .Filtro, "Evento", 7, 90, DataGridViewContentAlignment.MiddleCenter, Estructuras.tvTipoCampo.tvcCantidad, 0, String.Empty)


                ' Each grid gets the same handlers as the summary; EliminarFiltros removes them
                ' again.
                AddHandler .Filtro.CellDoubleClick, AddressOf ResultGrid_CellDoubleClick
                AddHandler .Filtro.KeyDown, AddressOf ResultGrid_KeyDown

                ' Columns tagged -1 are hidden, and the loop below keeps them hidden, because it
                ' also requires a Tag above -1.
                For Each Columna As DataGridViewColumn In .Filtro.Columns
                    If CInt(Columna.Tag) = -1 Then
                        Columna.Visible = False
                    End If
                Next
                ' Applies the column list's checks to the new tab. Whenever a checked or unchecked
                ' item names "CodCliente", "Val_Caracteristica2" is hidden.
                For Each itmMenuGV In lstColumnas.Lista.Items
                    .Filtro.Columns.Item(CInt(itmMenuGV.Tag)).Visible = CBool(itmMenuGV.Checked And CInt(.Filtro.Columns.Item(CInt(itmMenuGV.Tag)).Tag) > -1)
                    If .Filtro.Columns.Item(CInt(itmMenuGV.Tag)).Name = "CodCliente" Then
                        itmNuevo.Filtro.Columns.Item("Val_Caracteristica2").Visible = False
                    End If
                Next
            End With
            ' Stored under the underscored key, which is the key used for the lookup above.
            colFiltros.Add(itmNuevo, Referencia, Nothing, Nothing)
        Else
            itmNuevo = CType(colFiltros.Item(Referencia), Estructuras.celTotalFiltro)
        End If
        ' Marks the tab as used in this run, new or reused, so EliminarFiltros(False) keeps it.
        itmNuevo.Revisado = True
        Return itmNuevo
    End Function
    ''' <summary>
    ''' Takes the first control of the selected tab as its grid. An empty tab gives Nothing. With
    ''' SoloListado True, only a grid whose Tag is 1 is returned; a missing Tag converts to 0.
    ''' </summary>
    Private Function GrillaSeleccionada(ByVal SoloListado As Boolean) As DataGridView
        If ResultTabs.SelectedTab.Controls.Count = 0 Then Return Nothing
        Dim Ctl As Control = ResultTabs.SelectedTab.Controls.Item(0)
        If CByte(CType(Ctl, DataGridView).Tag) = 1 Or Not SoloListado Then
            Return CType(Ctl, DataGridView)
        End If
        Return Nothing
    End Function
    Private Sub EliminaYRellenaFiltro()
        ' Removes the last summary row, where TotalFiltro's sum line sits after a run, so the sums
        ' do not pile up on each Filtro call.
        If ResultGrid.RowCount > 0 Then
            With ResultGrid
                .RowCount = .RowCount - 1
            End With
        End If
        Dim _Filtro As Estructuras.celTotalFiltro
        For Each _Filtro In colFiltros
            _Filtro.Reiniciar()
        Next
    End Sub
#End Region
#Region "Funciones particulares"
    ''' <summary>
    ''' Creamos la linea de total.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub TotalFiltro()
        ' ProcesarColumnaSuma works on the last row, which is the one AgregarLineaSuma has just
        ' added, and sums only "Imp.Venta" in the summary.
        Functions.AgregarLineaSuma(ResultGrid, "Referencia", 0)
        Dim itmListView As Estructuras.celTotalFiltro
        Dim Importe1(0) As String
        Importe1(0) = "Imp.Venta"
        Functions.ProcesarColumnaSuma(ResultGrid, Importe1, ResultGrid.RowCount - 1, "Referencia", 0, Nothing)
        For Each itmListView In colFiltros
            ' The Total tab is skipped here because GenerarTotal writes its own sum line.
            If Not itmListView.NombreFiltro = "Total" Then
                Functions.AgregarLineaSuma(itmListView.Filtro, "Marca", 0)
                ' The group tabs pass an empty column list, keyed on "Itm_Code".
                Dim Importes2(-1) As String
                Functions.ProcesarColumnaSuma(itmListView.Filtro, Importes2, itmListView.Filtro.RowCount - 1, "Itm_Code", 0, Nothing)
            End If
        Next
    End Sub
    Private Sub Imprimir(ByVal dgvFiltro As DataGridView)
        Dim Titulo As String
        Dim Impresion As GridPrinter
        Dim Agrupar(0) As String
        Agrupar(0) = "Marca"
        Dim Ocultas(-1) As String
        ' The title joins the profile name, the form text, the current date and time formatted by
        ' Functions.Formato, and the tab caption. The grid's parent must therefore be a TabPage.
        Titulo = PerfilReporte.NombreReporte & " " & Text & " - " & Functions.Formato(Now, Estructuras.tvTipoCampo.tvcFechaHora, 0, True, False) & " - " & CType(dgvFiltro.Parent, TabPage).Text
        Impresion = New GridPrinter(dgvFiltro, Titulo, Empresa, True, Agrupar, Ocultas, False)
        Try
            ' The printer is disposed in Finally even when printing or preview fails.
            Impresion.PrintOrPreview(AddressOf GeneralHabilitado, Me)
        Finally
            CType(Impresion, IDisposable).Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Raised by the "Columnas" list with the index of a column, which is the key the list got in
    ''' PrepararPantalla. The same visibility is applied to that column in every tab, and tabs that
    ''' already match are skipped. Any "CodCliente" column carries "Val_Caracteristica2" with it.
    ''' </summary>
    Private Sub TipoFechaBusqueda(ByVal Lista As ocxListaComando, ByVal IndiceColumna As Long, ByVal Valor As Boolean, ByVal Texto As String)
        Dim _Filtro As Estructuras.celTotalFiltro
        Select Case Lista.Name
            Case "Columnas"
                For Each _Filtro In colFiltros
                    With _Filtro.Filtro.Columns.Item(CInt(IndiceColumna))
                        If .Visible <> Valor Then
                            .Visible = Valor
                            If .Name = "CodCliente" Then
                                _Filtro.Filtro.Columns.Item("Val_Caracteristica2").Visible = Valor
                            End If
                        End If
                    End With
                Next
        End Select
    End Sub
    Private Sub CambiarReporte(ByVal Nuevo As Boolean, ByVal IndiceReporte As Long)
        ' Nuevo False means another profile was loaded into this form: the header, controls and
        ' radio buttons are refreshed, and rows are queried only when the profile has a name.
        If Not Nuevo Then
            SetPanelValue(ObtenerPanelCabecera().Controls.Item(StringDecoder.GetString(-943674371)), StringDecoder.GetString(-943628425), PerfilReporte.NombreReporte, 0)
            Recargar()
            If PerfilReporte.NombreReporte <> String.Empty Then
                Filtro()
            End If
        Else
            ' Nuevo True opens a new instance of this form with the index negated;
            ' PrepararPantalla turns it back before loading.
            OpenFormByName("frm_rEventoServicio", Empresa, -IndiceReporte, 0, 0, 0, 0, Estructuras.dcTipoObjeto.Ninguno, Nothing, Nothing, Nothing, Nothing, False, 0, 0, 0)
        End If
    End Sub
    Private Sub Modificado(ByVal Valor As Boolean)
        ' Enables the profile-saving button according to whether the profile has unsaved changes.
        Functions.BotonEnabled(ToolBar, "C. Servicio", Valor)
    End Sub
    Private Sub SearchBox_Buscar(ByRef Grilla As DataGridView, ByRef Barra As ToolStrip) Handles SearchBox.Buscar
        ' Hands the search box the selected grid, list or summary, and the toolbar through the
        ' ByRef arguments.
        Grilla = GrillaSeleccionada(False)
        Barra = ToolBar
    End Sub
    Private Sub ResultTabs_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ResultTabs.Click
        ' The first control of every tab is its grid. The search text is cleared and all rows are
        ' shown again before the grid is scrolled.
        Functions.DarFoco(ResultTabs.SelectedTab.Controls.Item(0), False)
        SearchBox.Borrar(String.Empty)
        SearchBox.MostrarTodo(GrillaSeleccionada(False))
        Dim Grilla As DataGridView
        Dim iC As Integer
        With GrillaSeleccionada(False)
            .ScrollBars = ScrollBars.None
            .ScrollBars = ScrollBars.Both
        End With
        Grilla = GrillaSeleccionada(False)
        ' FirstDisplayedCell only accepts a visible cell, so the first visible cell of the
        ' selected row is used.
        If Grilla.SelectedRows.Count > 0 Then
            For iC = 0 To Grilla.ColumnCount - 1
                If Grilla.SelectedRows(0).Cells(iC).Visible Then
                    Grilla.FirstDisplayedCell = Grilla.SelectedRows(0).Cells(iC)
                    Exit For
                End If
            Next
        End If
    End Sub
    ''' <summary>
    ''' Builds the Total tab by stacking every other tab. Conteo is the sum of each group's RowCount
    ''' minus one, so the sum lines are left out. For example, tabs of 5 and 3 rows give 4 + 2 = 6
    ''' progress steps.
    ''' </summary>
    Private Sub GenerarTotal()
        Dim GrupoFiltro As Estructuras.celTotalFiltro
        Dim Conteo As Integer = 0
        For Each itmFiltro As Estructuras.celTotalFiltro In colFiltros
            If Not itmFiltro.NombreFiltro = "Total" Then
                GrupoFiltro = itmFiltro
                Conteo = Conteo + (GrupoFiltro.Filtro.RowCount - 1)
            End If
        Next
        Dim eImo As Image = Functions.IconosEstado.Images.Item("Grupo")
        Dim stlNoSel As New DataGridViewCellStyle
        Dim stlSel As New DataGridViewCellStyle
        ' The header style keeps the same colors when selected, so header rows never look
        ' selected.
        With stlNoSel
            .Font = New Font(ResultGrid.ColumnHeadersDefaultCellStyle.Font, FontStyle.Bold)
            .BackColor = ColorPalette.FondoPrincipal
            .ForeColor = ColorPalette.TextoPrincipal
            .SelectionBackColor = ColorPalette.FondoPrincipal
            .SelectionForeColor = ColorPalette.TextoPrincipal
        End With
        With stlSel
            .Font = New Font(ResultGrid.ColumnHeadersDefaultCellStyle.Font, FontStyle.Bold)
        End With

        Functions.IniciarProgreso(1, True, Conteo, Me.FindForm())
        Dim Filtro As Estructuras.celTotalFiltro
        Dim _Marca As Estructuras.celTotalFiltro
        Dim FilaMarca As Integer
        ' Returns the Total tab that Filtro created before the row loop.
        Filtro = NuevoFiltro("Total", Variables.MostrarSistema("Texto", 54))
        FilaMarca = -1
        For Each _Marca In colFiltros
            If Not _Marca.NombreFiltro = "Total" Then
                FilaMarca = FilaMarca + 1


                ' Setting RowCount directly trims or extends the grid, so each group block starts
                ' at FilaMarca. A group with 4 rows (3 data plus sum) takes Total rows 0 to 5: a
                ' header, 4 copies and a blank row; the next group starts at row 6.
                Filtro.Filtro.RowCount = FilaMarca + 1
                Filtro.Filtro.Rows(FilaMarca).DefaultCellStyle = stlNoSel

                With Filtro.Filtro.Rows(FilaMarca).Cells
                    ' Indexes Total's cells with the group's column count; both grids are built
                    ' with the same columns by NuevoFiltro.
                    For iC As Integer = 0 To _Marca.Filtro.ColumnCount - 1
                        .Item(iC).Style = stlNoSel
                        .Item(iC).Value = String.Empty
                    Next
                    .Item("NOrden").Value = _Marca.Tab.Text
                    .Item("Estado").Value = eImo
                End With
                ' Room for every row of the group, its sum line included.
                Filtro.Filtro.RowCount = Filtro.Filtro.RowCount + _Marca.Filtro.RowCount

                Dim hFila As DataGridViewRow
                For Each itmMarca As DataGridViewRow In _Marca.Filtro.Rows
                    Functions.Avanzar()
                    FilaMarca = FilaMarca + 1
                    hFila = Filtro.Filtro.Rows(FilaMarca)
                    hFila.Tag = itmMarca.Tag
                    For iP As Integer = 0 To itmMarca.Cells.Count - 1
                        hFila.Cells.Item(iP).Value = itmMarca.Cells.Item(iP).Value
                        hFila.Cells.Item(iP).Tag = itmMarca.Cells.Item(iP).Tag

                    Next
                    ' Only the last copied row, the group's sum line, keeps its cell styles.
                    If itmMarca.Index = _Marca.Filtro.RowCount - 1 Then
                        For iC As Integer = 0 To itmMarca.Cells.Count - 1
                            hFila.Cells.Item(iC).Style = itmMarca.Cells.Item(iC).Style
                        Next
                    End If
                Next
                FilaMarca = FilaMarca + 1
                Filtro.Filtro.RowCount = FilaMarca + 1
                With Filtro.Filtro.Rows(FilaMarca).Cells
                    .Item("Estado").Value = eImo
                End With
            End If
        Next
        ' The Total sum line uses the company's decimal places for sale amounts and the bold
        ' header style.
        Functions.AgregarLineaSuma(Filtro.Filtro, "Marca", _datosEmpresa.DecimalImportesVenta, stlNoSel)
        Dim Importe1(-1) As String

        Functions.ProcesarColumnaSuma(Filtro.Filtro, Importe1, Filtro.Filtro.RowCount - 1, "Itm_Code", Conteo, Nothing)
        Functions.TerminarProgreso()
    End Sub
#End Region


    Private Sub CustomerCode_Modificado(ByVal sender As Object, ByVal Bloqueado As Boolean) Handles CustomerCode.Modificado
        ' Stores the chosen customer in the profile; the no-argument NuevoFiltro reads it back on
        ' reload.
        PerfilReporte.GuardarValor("UnCliente", CustomerCode.IndiceCliente)
    End Sub

    Protected Overrides Sub frmDatos_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs)
        ' Closing stops when the profile does not confirm.
        If Not PerfilReporte.ConfirmarReporte() Then
            e.Cancel = True
            Exit Sub
        End If
        ' An unnamed profile is saved before the base closing logic runs.
        If PerfilReporte.NombreReporte.Length = 0 Then PerfilReporte.GuardarReporte()
        MyBase.frmDatos_FormClosing(sender, e)
    End Sub
    ''' <summary>
    ''' Option 1 suspends layout on the summary grid and on every tab grid; any other value resumes
    ''' it. Tabs created between the two calls are only included in the resume pass.
    ''' </summary>
    Private Sub RecorrerQueries(ByVal Boton As Byte)
        If Boton = 1 Then
            ResultGrid.SuspendLayout()
        Else
            ResultGrid.ResumeLayout()
        End If
        Dim Grilla As Estructuras.celTotalFiltro
        For Each GrillaTab As Estructuras.celTotalFiltro In colFiltros
            Grilla = GrillaTab
            If Boton = 1 Then
                With Grilla.Filtro
                    .SuspendLayout()
                End With
            Else
                With Grilla.Filtro
                    .ResumeLayout()
                End With
            End If
        Next
    End Sub
End Class
