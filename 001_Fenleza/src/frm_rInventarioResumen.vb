''' <summary>
''' This form builds the stock summary. celdatos holds one celTotalFiltro per group, keyed by group
''' name, plus a Totales grid built from the others.
''' </summary>
Public Class frm_rInventarioResumen
    Inherits Fenleza.frmDatos

    Private lstOrden As DrataLor.ocxListaComando
    Private lstMarcas As DrataLor.ocxListaComando
    Private lstFechas As DrataLor.ocxListaComando
    Private lstColumnas As DrataLor.ocxListaComando
    Private lstReportes As DrataLor.ocxListaComando
    Private celdatos As Collection
    ''' <summary>
    ''' These remember the grouping and dates of the last run, so the next run knows whether its
    ''' grids can be reused.
    ''' </summary>
    Private FechaControlFiltro As Integer
    Private FechaControlIni As Date
    Private FechaControlFin As Date
    Private frmConf As DrataLor.frmPerfilreporte
    Private ArchivoConfiguracionReporte As String = "rInventarioResumen"

#Region "Generales"

    Public Sub New()
        ' Llamada necesaria para el Diseñador de Windows Forms.
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' CargarFicha must run before the header reads frmConf.NombreReporte, because frmConf is
    ''' created there.
    ''' </summary>
    Public Overrides Sub Cargar(mIndice As Long, mEmpresa As Long, Opcion1 As Long, Opcion2 As Long, Opcion3 As Long, Opcion4 As Long, mTipoObjetoPropietario As DrataLor.Estructuras.dcTipoObjeto, mLineaFlujoTrabajo As DrataLor.clsLineaFlujoTrabajo)
        MyBase.Cargar(mIndice, mEmpresa, Opcion1, Opcion2, Opcion3, Opcion4, mTipoObjetoPropietario, mLineaFlujoTrabajo)

        CargarFicha(0)

        TerminarCarga(False)

        ObtenerPanelCabecera().Height = 65

        AppGlobals.BuildSidebarPanel(ObtenerPanelCabecera(), 1)

        AppGlobals.SetPanelValue(ObtenerPanelCabecera().Controls.Item(StringDecoder.GetString(-943674371)), StringDecoder.GetString(-943628425), frmConf.NombreReporte, 0)

        OcultarConfig()

    End Sub

#End Region

    Public Overrides ReadOnly Property Nombre As String
        Get
            Return "frm_rInventarioResumen"
        End Get
    End Property

    'Muestra la Ficha seleccionada
    Protected Overrides Sub FichaClick(ByVal mBoton As String, ByVal IndiceContenido As Long, ByRef Cancelar As Boolean)

        Select Case IndiceContenido

            Case 1
                AppGlobals.Functions.DarFoco(dgRango, False)

        End Select
        If Not GuardarVisible Then
            MostrarGuardar(True)

        End If
        MyBase.FichaClick(mBoton, IndiceContenido, Cancelar)
    End Sub

    'Muestra los controles de la ficha
    Private Sub CargarFicha(ByVal IndiceContenido As Long)
        Dim msg As String
        Dim ctl As System.Windows.Forms.Control
        Dim indiceControl As Integer
        Dim rw As DataRow
        Dim rb As RadioButton
        Dim Listado As DrataLor.Estructuras.celTotalFiltro
        Dim celda As DataGridViewColumn
        Dim fichas As objFichas.Fichas

        Select Case IndiceContenido

            Case 0 'panel de Filtros              

                fichas = ObtenerFichas()
                AppGlobals.AddToolStripButtonFor(Nombre, fichas, "", 1, "", String.Empty, 1, Nothing, Nothing, 1)
                EstablecerFichas(fichas)

                AppGlobals.Variables.MostrarDatosEmpresa(AppGlobals.Connection, _datosEmpresa, Empresa, False)

                ' The toolbar is built only while it is empty, so reloading the form does not
                ' duplicate its buttons.
                If Visor.Items.Count = 0 Then

                    AppGlobals.AddToolStripSeparator(Visor, "", String.Empty)
                    AppGlobals.AddToolStripButton(String.Empty, Visor, "Temp", 33, "Temp", String.Empty, 0, AddressOf BarraBotonClick, String.Empty, 1)
                    AppGlobals.AddToolStripButton(Nombre, Visor, "rbPreciodiferente", 1, "", String.Empty, 0, AddressOf BarraBotonClick, String.Empty, 1)
                    AppGlobals.AddToolStripSeparator(Visor, "", String.Empty)
                    AppGlobals.AddToolStripButton(String.Empty, Visor, "lcFechas", 15, "lcFechas", String.Empty, 0, AddressOf BarraBotonClick, String.Empty, 1)
                    AppGlobals.AddToolStripSeparator(Visor, "", String.Empty)
                    AppGlobals.AddReportMenuItems(Visor, AddressOf BarraBotonClick, String.Empty)
                    AppGlobals.AddToolStripButton(String.Empty, Visor, "btnCerrarListado", 31, "btnCerrarListado", String.Empty, 0, AddressOf BarraBotonClick, String.Empty, 1)
                    AppGlobals.AddToolStripSeparator(Visor, "", String.Empty)
                    AppGlobals.AddToolStripButton(String.Empty, Visor, "", 51, String.Empty, String.Empty, 0, Nothing, String.Empty, 2)
                    AppGlobals.AddToolStripButton(String.Empty, Visor, "lcColumnas", 34, "", String.Empty, 0, AddressOf BarraBotonClick, "", 3)
                    AppGlobals.AddToolStripSeparator(Visor, "", "")
                    AppGlobals.AddToolStripButton(String.Empty, Visor, "Guardar", 6, "", String.Empty, 0, AddressOf BarraBotonClick, "", 3)
                    AppGlobals.AddToolStripButton(String.Empty, Visor, "btnGuardarComo", 35, String.Empty, String.Empty, 0, AddressOf BarraBotonClick, "", 3)

                End If

                ' Setting Parent moves a control out of Me.Controls, so the collection shrinks.
                ' The index is stepped back so the control that slides into the same slot is not
                ' skipped. A For Each over Controls could not survive the move.
                indiceControl = 0
                While indiceControl <= Controls.Count - 1

                    ctl = Controls(indiceControl)

                    If TypeOf (ctl) Is Panel AndAlso ctl.Name.Contains("pnlCampos") Then

                        ctl.BackColor = AppGlobals.ColorPalette.FondoMarco
                        ctl.Parent = Me.ptlConfiguracionBuscar

                        ctl.Hide()
                        ctl.BringToFront()

                        indiceControl -= 1

                    End If

                    indiceControl += 1

                End While

                frmConf = New DrataLor.frmPerfilreporte

                ' The handlers are attached before Cargar and CargarReporte. Any event frmConf
                ' raises while loading therefore already reaches this form.
                AddHandler frmConf.GeneralHabilitado, AddressOf Me.GeneralHabilitado
                AddHandler frmConf.CambiarReporte, AddressOf Me.CambiarFlujo
                AddHandler frmConf.Modificado, AddressOf Me.ModificadoDatos

                frmConf.Cargar(ArchivoConfiguracionReporte, Empresa, 0)
                ' The profile index arrives negated. CambiarFlujo opens a new window with
                ' -IndiceReporte, so an Indice of -12 loads report 12 here.
                frmConf.CargarReporte(-Indice)

                buscador.Cargar(True)

                With accComandos

                    .Iniciar(My.Application.Info, Empresa, Nombre, ptlConfiguracionBuscar, tltAyuda)

                    .AgregarComando("config_fecha", 6, 100, String.Empty)
                    .AgregarComando("lblResultados", 1, 100, String.Empty)
                    lstMarcas = .AgregarComando(AddressOf GeneralHabilitado, "pnlTipoOrden", 8, DrataLor.Estructuras.tsgTipoSeleccion.UnSeleccion, "rbCodigoPRoveedor;" & 209 & ";" & 208 & ";" & 307 & ";" & 306 & ";" & 401 & ";" & 402 & ";" & 403 & "", False, frmConf, 100, String.Empty, False)
                    lstColumnas = .AgregarComando(AddressOf GeneralHabilitado, "pnlCamposFiltro", 2, DrataLor.Estructuras.tsgTipoSeleccion.SeleccionValor, "chkEjecutar;1;chkExcelManual;1", True, frmConf, 120, String.Empty, False)
                    lstFechas = .AgregarComando(AddressOf GeneralHabilitado, "pnlFiltro", 3, DrataLor.Estructuras.tsgTipoSeleccion.SeleccionValor, "pnlCamposBuscar;1", True, frmConf, 100, String.Empty, False)
                    lstOrden = .AgregarComando(AddressOf GeneralHabilitado, "pnlFiltro", 4, DrataLor.Estructuras.tsgTipoSeleccion.SeleccionValor, "pnlCamposBuscar;1", True, frmConf, 100, String.Empty, False)
                    lstReportes = .AgregarComando(AddressOf GeneralHabilitado, "pnlCamposFiltro", 7, Nothing, String.Empty, False, frmConf, 100, String.Empty, False)

                    .AgregarComando("lcColumnas", 5, 120, String.Empty)

                    AddHandler lstReportes.UnSeleccionado, AddressOf HayUnSeleccionado

                End With

                pnlValores.BackColor = AppGlobals.ColorPalette.FondoMarco

                config_fecha.Iniciar(My.Application.Info, Empresa, frmConf, String.Empty, False)
                config_fecha.Cargar(Me.pnlValores)

                TabControl1.TabPages("TabPage1").Text = AppGlobals.Languages.MensajePantallaReferencia(Nombre, "TabControl1", 1, String.Empty)

                AppGlobals.AddGridColumn(Nombre, dgRango, "dgCodigo", 0, 350, DataGridViewContentAlignment.MiddleLeft, DrataLor.Estructuras.tvTipoCampo.Texto, 0, String.Empty)
                AppGlobals.AddGridColumn(Nombre, dgRango, "dgPrecioCosto", 14, 100, DataGridViewContentAlignment.MiddleRight, DrataLor.Estructuras.tvTipoCampo.Decimales, _datosEmpresa.DecimalCostosCompra, String.Empty)
                AppGlobals.AddGridColumn(Nombre, dgRango, "dgDto2", 9, 100, DataGridViewContentAlignment.MiddleRight, DrataLor.Estructuras.tvTipoCampo.Decimales, _datosEmpresa.DecimalCostosCompra, String.Empty)
                AppGlobals.AddGridColumn(Nombre, dgRango, "dgDto", 10, 100, DataGridViewContentAlignment.MiddleRight, DrataLor.Estructuras.tvTipoCampo.Decimales, _datosEmpresa.DecimalCostosCompra, String.Empty)
                AppGlobals.AddGridColumn(Nombre, dgRango, "dgPrecioCompra", 11, 100, DataGridViewContentAlignment.MiddleRight, DrataLor.Estructuras.tvTipoCampo.Decimales, _datosEmpresa.DecimalCostosCompra, String.Empty)

                msg = String.Empty
                If _datosEmpresa.TecnicoAlmacen = 0 Then
                    msg = "AND REG_VALORES.C20110 <> 2"
                End If

                ' Only the listed group codes are offered. Each row becomes a radio button whose
                ' Long Tag is compared with the stored pnlCamposBuscar value and read back as
                ' favorito.
                Using tbl As DataTable = AppGlobals.Connection.Consultar("SELECT CODIGO,OPCION,NOMBRE FROM REL_RepiGrupos WHERE EMPRESA = " & Empresa & "" & msg & " AND CODIGO IN (3,6,7,8,9,10,11,12,13) ORDER BY Nombre", True)

                    For Each rw In tbl.Rows

                        rb = New System.Windows.Forms.RadioButton

                        rb.Dock = System.Windows.Forms.DockStyle.Top
                        rb.Height = 21

                        rb.BackColor = System.Drawing.Color.White

                        rb.TextAlign = System.Drawing.ContentAlignment.BottomLeft

                        rb.Name = "chk" & CStr(rw("Codigo"))
                        rb.Text = CStr(rw("Codigo")) & "" & CStr(rw("Nombre"))
                        rb.Tag = CLng(rw("Codigo"))

                        pnlCamposBuscar.Controls.Add(rb)
                        ' With Dock Top, BringToFront docks each new button below the earlier
                        ' ones. The buttons therefore stack in the query's name order.
                        rb.BringToFront()

                    Next

                End Using

                CargarComboGuardar()

                celdatos = New Collection

                With lstReportes
                    .IniciarCargaManual()

                    ' A throwaway grid is built only to read its column headers. Each header's
                    ' column Index becomes the list element key, and HayUnSeleccionado and
                    ' AgregarResumenFiltro later use that key as a column index.
                    ' MarcarOpcionesColumnas(True) then disposes the grid.
                    Listado = AgregarResumenFiltro("Temp", String.Empty)

                    For Each celda In Listado.Filtro.Columns

                        msg = celda.HeaderText

                        If msg.Length > 0 Then
                            .AgregarElementoManual(celda.Index, msg, 0)
                        End If
                    Next

                    MarcarOpcionesColumnas(True)
                    .TerminarCargaManual()
                End With

                frmConf.AgregarEventos(Me.pnlTipoOrden)
                frmConf.AgregarEventos(Me.pnlCamposBuscar)
                frmConf.AgregarEventos(Me.pnlCamposFiltro)

                frmConf.EstadoGuardar(False)

        End Select

    End Sub

    Private Sub RecargarListas()

        lstColumnas.Recargar()
        lstFechas.Recargar()
        lstOrden.Recargar()
        config_fecha.Recargar()
        lstMarcas.Recargar()

        CargarComboGuardar()

        lstReportes.Recargar()

    End Sub

    ''' <summary>
    ''' Radio buttons and checkboxes are set from the profile. A radio whose Tag matches no stored
    ''' value keeps its current state. The Label in pnlTipoOrden is skipped by the type test, so its
    ''' missing Tag is never converted.
    ''' </summary>
    Private Sub CargarComboGuardar()
        Dim ctl As Control

        For Each ctl In Me.pnlTipoOrden.Controls

            If TypeOf ctl Is RadioButton Then

                If CInt(frmConf.LeerValor("pnlTipoOrden", 1)) = CInt(ctl.Tag) Then
                    CType(ctl, RadioButton).Checked = True
                End If

            End If

        Next

        For Each ctl In Me.pnlCamposBuscar.Controls

            If TypeOf ctl Is RadioButton Then

                If CInt(frmConf.LeerValor("pnlCamposBuscar", 1)) = CInt(ctl.Tag) Then
                    CType(ctl, RadioButton).Checked = True
                End If

            End If

        Next

        Me.chkExcelPluging.Checked = CByte(frmConf.LeerValor("chkExcelPluging", 1)) = 1
        Me.chkExcelManual.Checked = CByte(frmConf.LeerValor("chkExcelManual", 0)) = 1
        Me.chkEjecutar.Checked = CByte(frmConf.LeerValor("chkEjecutar", 0)) = 1

        AppGlobals.Functions.BotonVisible(Visor, "Guardar", Not frmConf.ModoLectura, False)

    End Sub


    'Muestra o no Acciones cuando se hace click sobre una acción
    Protected Overrides Sub BotonClick(ByVal mNombre As String, ByVal IndiceContenido As Long)

        ' A click can still arrive after the form is disposed, so it is ignored before the base
        ' handler runs.
        If Me.IsDisposed Then Exit Sub

        MyBase.BotonClick(mNombre, IndiceContenido)

        Select Case mNombre

            Case "lcFechas" 'boton aplicar
                CargarReporte()

            Case "rbPreciodiferente"
                If ListadoSeleccionado(True) IsNot Nothing Then
                    CrearListadoDetallado(ListadoSeleccionado(True))
                End If

            Case "btnCopiarTodo"
                If ListadoSeleccionado(False) IsNot Nothing Then
                    AppGlobals.Functions.CopiarListado(ListadoSeleccionado(False), True, True)
                End If

            Case "btnExcel"
                If ListadoSeleccionado(False) IsNot Nothing Then
                    AppGlobals.Functions.CopiarListado(ListadoSeleccionado(False), False, False)
                End If

            Case "btnCopiarSinCadenas"
                If ListadoSeleccionado(False) IsNot Nothing Then
                    AppGlobals.Functions.CopiarListado(ListadoSeleccionado(False), False, True)
                End If

            Case "btnCerrarListado"

                If ListadoSeleccionado(False) IsNot Nothing Then
                    ImprimirListado(ListadoSeleccionado(False))
                End If

            Case "Temp"

                Me.TabControl1.SelectedTab = Me.TabControl1.TabPages(0)

            Case "lcColumnas"

                frmConf.AbrirReporte(Me)

            Case "Guardar"

                frmConf.GuardarReporte()

            Case "btnGuardarComo"

                frmConf.GuardarComo(Me, True)

        End Select

    End Sub

    ''' <summary>
    ''' Header double-clicks arrive with RowIndex -1 and are ignored. On a detail grid tagged 1 the
    ''' item opens. Elsewhere the row Tag is a celdatos key and switches to that group's tab, and
    ''' untagged rows do nothing.
    ''' </summary>
    Private Sub dgFiltro_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgRango.CellDoubleClick

        If e.RowIndex < 0 Then Exit Sub

        If CByte(ListadoSeleccionado(False).Tag) = 1 Then

            CrearListadoDetallado(ListadoSeleccionado(False))

        Else

            Dim Extra As Object = CStr(Me.dgRango.Rows(e.RowIndex).Tag)

            If Extra IsNot Nothing Then

                Dim txt As String = CStr(Extra)

                If txt.Length = 0 Then Exit Sub

                Me.TabControl1.SelectedTab = CType(celdatos.Item(txt), DrataLor.Estructuras.celTotalFiltro).Tab

            End If

        End If

    End Sub

    Private Sub dgFiltro_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs)

        Select Case e.KeyCode
            Case Keys.Enter
                If ListadoSeleccionado(True) IsNot Nothing Then
                    CrearListadoDetallado(ListadoSeleccionado(True))
                End If
                ' The key is suppressed even when no detail opens, so Enter never moves the grid
                ' to the next row.
                e.SuppressKeyPress = True
        End Select

    End Sub

#Region "Seleccion + Configurar panel"

    ''' <summary>
    ''' Every handler is removed before the objects are disposed. frmConf, the lists and the grids
    ''' then keep no delegates pointing back at this form. This runs only once loading finished.
    ''' </summary>
    Protected Overrides Sub BorrarPrincipal()

        If Cargado Then

            frmConf.QuitarEventos(Me.pnlTipoOrden)
            frmConf.QuitarEventos(Me.pnlCamposBuscar)
            frmConf.QuitarEventos(Me.pnlCamposFiltro)

            RemoveHandler frmConf.GeneralHabilitado, AddressOf Me.GeneralHabilitado
            RemoveHandler frmConf.CambiarReporte, AddressOf Me.CambiarFlujo
            RemoveHandler frmConf.Modificado, AddressOf Me.ModificadoDatos

            Call frmConf.Dispose()

            RemoveHandler lstReportes.UnSeleccionado, AddressOf Me.HayUnSeleccionado

            MarcarOpcionesColumnas(True)

            Call lstColumnas.Dispose()
            Call lstFechas.Dispose()
            Call lstReportes.Dispose()
            Call lstMarcas.Dispose()
            Call lstOrden.Dispose()

            lstColumnas = Nothing
            lstMarcas = Nothing
            lstFechas = Nothing
            lstReportes = Nothing
            lstOrden = Nothing

            MyBase.BorrarPrincipal()
        End If

    End Sub

    'Sobre el campo de busqueda se hace click
    Private Sub btnBuscar_Click(ByVal Campo As String) Handles accComandos.BotonAplicado
        Dim ctl As Control

        ctl = Me.ptlConfiguracionBuscar.Controls.Find("pnlCampos" & Campo, False)(0)

        ctl.Select()

        Dim pnt As Point

        pnt = Me.accComandos.Posicion(Campo, ctl.Width)

        If Not ctl Is Nothing Then

            ctl.Location = pnt
            ctl.Show()
            ctl.BringToFront()

        End If

    End Sub

    ''' <summary>
    ''' Returning True consumes Escape so the base form does not act on it as well. UltimoMostrado
    ''' is cleared.
    ''' </summary>
    Protected Overrides Function AplicacionTecla(ByVal mControl As System.Windows.Forms.Control, ByVal keydata As System.Windows.Forms.Keys) As Boolean

        Select Case keydata

            Case System.Windows.Forms.Keys.Escape  'esc

                OcultarConfig(True)

                Return True

        End Select

        Return MyBase.AplicacionTecla(mControl, keydata)

    End Function

    ' Se presiona ocultar la configuración del buscador
    Private Sub accComandos_OcultarTodo() Handles accComandos.OcultarTodo

        ' This hides the panels but keeps UltimoMostrado, unlike the Escape path.
        OcultarConfig(False)

    End Sub

    'Oculta los paneles a la configruación del buscador
    Private Overloads Sub OcultarConfig(ByVal LimpiarCampo As Boolean)
        Dim ctl As Control

        For Each ctl In Me.ptlConfiguracionBuscar.Controls

            If TypeOf ctl Is Panel Then

                If ctl.Name.Contains("pnlCampos") Then
                    ctl.Hide()
                End If

            End If

        Next

        If LimpiarCampo Then
            accComandos.UltimoMostrado = String.Empty
        End If

    End Sub

#Region "Listados"

    Private Sub CargarReporte()

        OcultarConfig(True)

        Dim Sql As String
        Dim favorito As Long = CLng(frmConf.LeerValor("pnlCamposBuscar", 1))
        Dim Orden As String
        Dim FechaIni As Date
        Dim FechaFin As Date
        Dim InventarioOCustodia As String
        Dim EstadoLinea As String
        Dim grillaDestino As DrataLor.Estructuras.celTotalFiltro
        Dim Caso As Integer = CInt(frmConf.LeerValor("pnlTipoOrden", 1))

        ' A stored 0 means no group field is chosen and nothing runs. The config panels have
        ' already been hidden by then. A stored -1 is queried as 0.
        If favorito = 0 Then
            Exit Sub

        End If

        If favorito = -1 Then
            favorito = 0

        End If

        Dim condicionStock As String
        Dim cont As Integer
        Dim codigoVariedad As String
        Dim FechaMax As Date
        Dim VentasLineas As Decimal
        Dim DevolucionLineas As Decimal
        Dim AlbaranesLineas As Decimal
        Dim StockInicialFIFO As Decimal
        Dim StockfinalesFIFO As Decimal
        Dim UnidadeCompradaComp As Decimal
        Dim UnidadeDevueltaComp As Decimal
        Dim AlbaranCompras As Decimal
        Dim ValorStock As Decimal
        Dim rwfijo As DataRow

        ' These options are read from the profile rather than the checkboxes, with defaults 1, 0
        ' and 0, the same defaults CargarComboGuardar uses.
        Dim Venta As Byte = CByte(frmConf.LeerValor("chkExcelPluging", 1))
        Dim Regularizacion As Byte = CByte(frmConf.LeerValor("chkExcelManual", 0))
        Dim Compra As Byte = CByte(frmConf.LeerValor("chkEjecutar", 0))

        'control de fechas
        FechaIni = config_fecha.FechaIni
        FechaFin = config_fecha.FechaFin

        ' If the grouping or either date changed since the last run, all group grids are thrown
        ' away. Otherwise they are kept and only reset by ControlesPantalla, so existing tabs
        ' survive a rerun with the same settings.
        If FechaControlFiltro <> Caso Or FechaControlIni <> FechaIni Or FechaControlFin <> FechaFin Then

            MarcarOpcionesColumnas(True)

        End If

        FechaControlFiltro = Caso
        FechaControlIni = FechaIni
        FechaControlFin = FechaFin

        ControlesPantalla()

        If Caso <> 1 Then

            ' Creating Totales here marks it Revisado. That keeps it alive through
            ' MarcarOpcionesColumnas(False) until CrearListadoTotales refills it.
            AgregarResumenFiltro("Totales", AppGlobals.Variables.MostrarSistema("26", 54))

        End If

        Orden = ""
        Select Case Caso
            Case 2
                Orden &= ""
            Case 3
                Orden &= "CosteMedio"
        End Select
        Orden &= ""
        Orden = Orden.Replace("", "")

        condicionStock = String.Empty
        If Venta = 1 Then
            condicionStock = "" & favorito & ""
        Else
            condicionStock = "" & favorito & ""
        End If

        InventarioOCustodia = ""
        If Regularizacion = 1 Then
            InventarioOCustodia &= ""
        End If
        If Compra = 1 Then
            InventarioOCustodia &= ""
        End If
        If InventarioOCustodia = "" Then
            InventarioOCustodia = String.Empty
        End If

        ' FechaMax is the last day of FechaFin's month at midnight. A February FechaFin in a leap
        ' year gives day 29, and an April one gives day 30.
        FechaMax = DateSerial(FechaFin.Year, FechaFin.Month, Date.DaysInMonth(FechaFin.Year, FechaFin.Month))

        Sql = "" & favorito & "" & AppGlobals.Functions.FechaMySQL(FechaIni, True) & lstMarcas.FiltroSeleccionado("") &
            "" & favorito & "" & AppGlobals.Functions.FechaMySQL(FechaIni, True) & lstMarcas.FiltroSeleccionado("") &
            "" & favorito & "" & AppGlobals.Functions.FechaMySQL(FechaIni, True) & "" & AppGlobals.Functions.FechaMySQL(FechaFin, True) & lstMarcas.FiltroSeleccionado("") &
            "" & favorito & "" & AppGlobals.Functions.FechaMySQL(FechaIni, True) & "" & AppGlobals.Functions.FechaMySQL(FechaFin, True) & lstMarcas.FiltroSeleccionado("") &
            "" & favorito & "" & AppGlobals.Functions.FechaMySQL(FechaIni, True) & "" & AppGlobals.Functions.FechaMySQL(FechaFin, True) & lstMarcas.FiltroSeleccionado("") &
            "" & favorito & "" & AppGlobals.Functions.FechaMySQL(FechaIni, True) & "" & AppGlobals.Functions.FechaMySQL(FechaFin, True) & lstMarcas.FiltroSeleccionado("") &
            "" & favorito & "" & AppGlobals.Functions.FechaMySQL(FechaFin, True) & lstMarcas.FiltroSeleccionado("") &
            "" & favorito & "" & AppGlobals.Functions.FechaMySQL(FechaFin, True) & lstMarcas.FiltroSeleccionado("") &
            "" & condicionStock & "" & favorito & "" & AppGlobals.Functions.FechaMySQL(FechaMax, True) & "" & AppGlobals.Functions.FechaMySQL(FechaMax, True) &
            "" & Empresa & "" & 5 & "" &
            lstColumnas.FiltroSeleccionado("") & lstFechas.FiltroSeleccionado("") & lstOrden.FiltroSeleccionado("") & InventarioOCustodia & Orden

        ' Only grids already in celdatos are suspended here. Grids created during the loop below
        ' are added later and never suspended.
        EstablecerDibujo(1)

        AppGlobals.Functions.IniciarProgreso(1, True, 1, Me.FindForm)
        AppGlobals.Functions.Avanzar()
        AppGlobals.Functions.MostrarMensajeAvance("Consultando Items....")

        Using tbl As DataTable = AppGlobals.Connection.Consultar(Sql, True)

            AppGlobals.Functions.TerminarProgreso()
            ' The progress bar gets one step per 200 rows, truncated, and Avanzar fires on every
            ' 200th row. For example, 1,050 rows give 5 steps, advanced at rows 200, 400, 600, 800
            ' and 1000. Fewer than 200 rows give 0 steps.
            AppGlobals.Functions.IniciarProgreso(1, True, CInt(Int(tbl.Rows.Count / 200)), Me.FindForm)
            AppGlobals.Functions.MostrarMensajeAvance("Generando Listado Resumen...")

            cont = 0

            For Each rwfijo In tbl.Rows

                cont = cont + 1

                If cont Mod 200 = 0 Then AppGlobals.Functions.Avanzar()

                ' Every value is reset for each row, so a null column reads as 0 rather than the
                ' previous row's value.
                grillaDestino = Nothing
                codigoVariedad = String.Empty
                VentasLineas = 0
                DevolucionLineas = 0
                AlbaranesLineas = 0
                StockInicialFIFO = 0
                StockfinalesFIFO = 0
                ValorStock = 0
                UnidadeCompradaComp = 0
                UnidadeDevueltaComp = 0
                AlbaranCompras = 0

                If Not rwfijo.IsNull("CosteMedio") Then
                    codigoVariedad = CStr(rwfijo("CosteMedio"))
                End If

                If Not rwfijo.IsNull("dgImporte") Then
                    VentasLineas = CDec(rwfijo("dgImporte"))
                End If

                If Not rwfijo.IsNull("UnidadesDevueltas") Then
                    DevolucionLineas = CDec(rwfijo("UnidadesDevueltas"))
                End If

                If Not rwfijo.IsNull("Albaranes") Then
                    AlbaranesLineas = CDec(rwfijo("Albaranes"))
                End If

                If Not rwfijo.IsNull("dgDto2") Then
                    StockInicialFIFO = CDec(rwfijo("dgDto2"))
                End If

                If Not rwfijo.IsNull("dgDto") Then
                    StockfinalesFIFO = CDec(rwfijo("dgDto"))
                End If

                If Not rwfijo.IsNull("UnidadesCompradas") Then
                    UnidadeCompradaComp = CDec(rwfijo("UnidadesCompradas"))
                End If

                If Not rwfijo.IsNull("UnidadesDevueltas") Then
                    UnidadeDevueltaComp = CDec(rwfijo("UnidadesDevueltas"))
                End If

                If Not rwfijo.IsNull("Albaranes") Then
                    AlbaranCompras = CDec(rwfijo("Albaranes"))
                End If

                ' Caso 1 puts every row into one grid. Caso 2 groups by the sign of sales and
                ' returns. Caso 3 groups by the CosteMedio value of each row.
                Select Case Caso
                    Case 1
                        grillaDestino = AgregarResumenFiltro("dgCodigo", AppGlobals.Variables.MostrarSistema("26", 36))
                    Case 2

                        EstadoLinea = String.Empty

                        ' The branches are tried in order. Any negative value lands in the second
                        ' bucket before the positive tests run, so sales 5 with returns -1 counts
                        ' as negative.
                        If VentasLineas = 0 And UnidadeDevueltaComp = 0 Then

                            EstadoLinea = ""

                        ElseIf VentasLineas < 0 Or UnidadeDevueltaComp < 0 Then

                            EstadoLinea = ""

                        ElseIf VentasLineas > 0 And UnidadeDevueltaComp = 0 Then

                            EstadoLinea = ""

                        ElseIf VentasLineas = 0 And UnidadeDevueltaComp > 0 Then

                            EstadoLinea = ""

                        ElseIf VentasLineas > 0 And UnidadeDevueltaComp > 0 Then

                            EstadoLinea = ""

                        End If

                        grillaDestino = AgregarResumenFiltro(EstadoLinea, EstadoLinea)
                    Case 3
                        grillaDestino = AgregarResumenFiltro(codigoVariedad, codigoVariedad)
                End Select

                'Acciones para presentar listado

                With grillaDestino

                    .Filtro.RowCount += 1

                    With .Filtro.Rows(.Filtro.Rows.Count - 1).Cells

                        .Item("").Value = rwfijo.Item("")
                        .Item("").Value = rwfijo.Item("Codigo")
                        .Item("").Value = rwfijo.Item("Nombre")
                        .Item("").Value = rwfijo.Item("")
                        .Item("").Value = VentasLineas
                        .Item("UnidadesDevueltas").Value = DevolucionLineas
                        .Item("Albaranes").Value = AlbaranesLineas
                        .Item("UnidadesDevueltas").Value = UnidadeDevueltaComp
                        .Item("").Value = 0D

                        'pasar los datos enteros para las sumas
                        Select Case CByte(rwfijo.Item(""))

                            Case 0, 6
                                .Item("").Value = CDec(rwfijo.Item(""))

                            Case 1
                                If Not rwfijo.IsNull("") Then .Item("").Value = CDec(rwfijo.Item(""))

                            Case 2
                                If Not rwfijo.IsNull("") Then .Item("").Value = CDec(rwfijo.Item(""))

                            Case 5
                                If Not rwfijo.IsNull("") Then .Item("").Value = CDec(rwfijo.Item(""))

                            Case 3, 4
                                If Not rwfijo.IsNull("") Then .Item("").Value = CDec(rwfijo.Item(""))

                        End Select

                        ' A negative stock value is clamped to 0 in both the variable and the
                        ' cell. For example, -3.5 is shown and summed as 0.
                        ValorStock = CDec(.Item("").Value)

                        If ValorStock < 0 Then
                            ValorStock = 0
                            .Item("").Value = 0D
                        End If

                        .Item("").Tag = 1
                        .Item("UnidadesCompradas").Value = UnidadeCompradaComp
                        .Item("").Value = StockInicialFIFO
                        .Item("").Value = StockfinalesFIFO
                        .Item("Albaranes").Value = AlbaranCompras

                    End With

                    'SUMATORIOS

                    With .Linea.Cells

                        .Item("UnidadesCompradas").Value = CDec(.Item("UnidadesCompradas").Value) + UnidadeCompradaComp
                        .Item("").Value = CDec(.Item("").Value) + StockInicialFIFO
                        .Item("").Value = CDec(.Item("").Value) + StockfinalesFIFO
                        .Item("Albaranes").Value = CDec(.Item("Albaranes").Value) + AlbaranCompras

                    End With

                    ' The item code goes into the row Tag. CrearListadoTotales copies these tags
                    ' into Totales.
                    .Filtro.Rows(.Filtro.RowCount - 1).Tag = CLng(rwfijo("Codigo"))

                End With

            Next

            AppGlobals.Functions.TerminarProgreso()

        End Using

        ' The order matters. Stale grids are dropped first. AgregarTotales then gives each group
        ' its sum line. CrearListadoTotales runs last because it copies every source row, and the
        ' sum line is one of them.
        MarcarOpcionesColumnas(False)

        AgregarTotales()

        If Caso <> 1 Then

            CrearListadoTotales()

        End If

        EstablecerDibujo(2)

    End Sub

    ''' <summary>
    ''' An ItemID of 0 means no item row is selected, so nothing opens.
    ''' </summary>
    Private Sub CrearListadoDetallado(ByVal Listado As System.Windows.Forms.DataGridView)

        Dim mIndice As Long

        mIndice = AppGlobals.Functions.ItemID(Listado)

        If mIndice = 0 Then Exit Sub

        AppGlobals.OpenFormByName("Espere por favor.", Empresa, mIndice, 5, 0, 0, 0, Nothing, Nothing, Nothing, Nothing, AddressOf CargarListadosDetallado, False, 0, 0, 0)

    End Sub

    ''' <summary>
    ''' This is the navigation callback for the detail window. Opcion 1 moves to the previous row, 2
    ''' to the next, and anything else reopens the current row. Cancelar stays True when there is no
    ''' grid, no selection, or the move would pass row 0 or the last row.
    ''' </summary>
    Private Sub CargarListadosDetallado(ByVal Opcion As Byte, ByRef Cancelar As Boolean)

        ' Cancelar starts True, so every early exit reports a cancel.
        Cancelar = True

        If ListadoSeleccionado(True) Is Nothing Then Exit Sub

        If ListadoSeleccionado(True).SelectedRows.Count = 0 Then Exit Sub

        Dim linea As Integer = ListadoSeleccionado(True).SelectedRows(0).Index

        Select Case Opcion
            Case 1
                If linea - 1 < 0 Then
                    Exit Sub
                Else
                    linea = linea - 1
                End If
            Case 2
                If linea + 1 > ListadoSeleccionado(True).RowCount - 1 Then
                    Exit Sub
                Else
                    linea = linea + 1
                End If
        End Select

        ListadoSeleccionado(True).SelectedRows(0).Selected = False
        ListadoSeleccionado(True).Rows(linea).Selected = True

        CrearListadoDetallado(ListadoSeleccionado(True))

        Cancelar = False

    End Sub

    ''' <summary>
    ''' VB Collection indexes start at 1, and removing item k shifts the later items down. That is
    ''' why k is stepped back after each Remove. With Xdefecto every grid is disposed and dgRango is
    ''' emptied. Otherwise only entries whose Revisado is False are dropped.
    ''' </summary>
    Private Sub MarcarOpcionesColumnas(ByVal Xdefecto As Boolean)
        Dim k As Integer = 1

        While k <= celdatos.Count

            Dim celTotal As DrataLor.Estructuras.celTotalFiltro = CType(celdatos.Item(k), DrataLor.Estructuras.celTotalFiltro)

            If celTotal.Revisado = False Or Xdefecto Then

                RemoveHandler celTotal.Filtro.CellDoubleClick, AddressOf dgFiltro_CellDoubleClick
                RemoveHandler celTotal.Filtro.KeyDown, AddressOf dgFiltro_KeyDown

                celTotal.Dispose()

                celdatos.Remove(k)

                k = k - 1

            End If

            k = k + 1

        End While

        If Xdefecto Then

            celdatos.Clear()

            dgRango.Rows.Clear()

        End If

        AppGlobals.Functions.LimpiarMemoria()

    End Sub

    Private Function AgregarResumenFiltro(ByVal NombreFiltro As String, ByVal Cabecera As String) As DrataLor.Estructuras.celTotalFiltro
        Dim celTotal As DrataLor.Estructuras.celTotalFiltro

        If NombreFiltro.Length = 0 Then NombreFiltro = AppGlobals.Variables.MostrarSistema("26", 40)
        If Cabecera.Length = 0 Then Cabecera = AppGlobals.Variables.MostrarSistema("26", 40)

        ' The name is both the Collection key and the grid Name, so spaces become underscores, for
        ' example "Sin Stock" becomes "Sin_Stock". Collection keys ignore case, so names differing
        ' only in case share one grid. Cabecera keeps its spaces.
        NombreFiltro = NombreFiltro.Replace(" "c, "_"c)

        If celdatos.Contains(NombreFiltro.Replace(" "c, "_"c)) = False Then

            celTotal = New DrataLor.Estructuras.celTotalFiltro(TabControl1, dgRango, NombreFiltro, Cabecera, -1)

            With celTotal

                .Filtro.Name = "dgRango"

                AppGlobals.AddGridColumn(Nombre, .Filtro, "codigoListado", 1, 150, DataGridViewContentAlignment.NotSet, DrataLor.Estructuras.tvTipoCampo.Texto, 0, String.Empty)
                AppGlobals.AddGridColumn(Nombre, .Filtro, "descripListado", 2, 300, DataGridViewContentAlignment.NotSet, DrataLor.Estructuras.tvTipoCampo.Texto, 0, String.Empty)
                AppGlobals.AddGridColumn(Nombre, .Filtro, "CodigoVariedad", 15, 60, DataGridViewContentAlignment.NotSet, DrataLor.Estructuras.tvTipoCampo.Texto, 0, String.Empty)
                AppGlobals.AddGridColumn(Nombre, .Filtro, "rpTalla", 13, 60, DataGridViewContentAlignment.MiddleCenter, DrataLor.Estructuras.tvTipoCampo.Texto, 0, String.Empty)
                AppGlobals.AddGridColumn(Nombre, .Filtro, "dgImporte", 3, 80, DataGridViewContentAlignment.MiddleRight, DrataLor.Estructuras.tvTipoCampo.Decimales, _datosEmpresa.DecimalCantidades, String.Empty)
                AppGlobals.AddGridColumn(Nombre, .Filtro, "dgUnidades", 4, 80, DataGridViewContentAlignment.MiddleRight, DrataLor.Estructuras.tvTipoCampo.Decimales, _datosEmpresa.DecimalCantidades, String.Empty)
                AppGlobals.AddGridColumn(Nombre, .Filtro, "dgtotalClientes", 5, 80, DataGridViewContentAlignment.MiddleRight, DrataLor.Estructuras.tvTipoCampo.Decimales, _datosEmpresa.DecimalCantidades, String.Empty)
                AppGlobals.AddGridColumn(Nombre, .Filtro, "dgClienteZona", 6, 80, DataGridViewContentAlignment.MiddleRight, DrataLor.Estructuras.tvTipoCampo.Decimales, _datosEmpresa.DecimalCantidades, String.Empty)
                AppGlobals.AddGridColumn(Nombre, .Filtro, "dgPrecioCosto", 14, 100, DataGridViewContentAlignment.MiddleRight, DrataLor.Estructuras.tvTipoCampo.Decimales, _datosEmpresa.DecimalCostosCompra, String.Empty)
                AppGlobals.AddGridColumn(Nombre, .Filtro, "dgDto2", 9, 100, DataGridViewContentAlignment.MiddleRight, DrataLor.Estructuras.tvTipoCampo.Decimales, _datosEmpresa.DecimalCostosCompra, String.Empty)
                AppGlobals.AddGridColumn(Nombre, .Filtro, "dgDto", 10, 100, DataGridViewContentAlignment.MiddleRight, DrataLor.Estructuras.tvTipoCampo.Decimales, _datosEmpresa.DecimalCostosCompra, String.Empty)
                AppGlobals.AddGridColumn(Nombre, .Filtro, "dgPrecioCompra", 11, 100, DataGridViewContentAlignment.MiddleRight, DrataLor.Estructuras.tvTipoCampo.Decimales, _datosEmpresa.DecimalCostosCompra, String.Empty)
                AppGlobals.AddGridColumn(Nombre, .Filtro, "dgImporteDiferencia", 8, 100, DataGridViewContentAlignment.MiddleRight, DrataLor.Estructuras.tvTipoCampo.Decimales, _datosEmpresa.DecimalCostosCompra, String.Empty)

                .Filtro.Name = NombreFiltro

                AddHandler .Filtro.CellDoubleClick, AddressOf dgFiltro_CellDoubleClick
                AddHandler .Filtro.KeyDown, AddressOf dgFiltro_KeyDown

                For Each vlcol As DataGridViewColumn In .Filtro.Columns
                    If CInt(vlcol.Tag) = -1 Then
                        vlcol.Visible = False
                    End If
                Next

                Dim lst As ListViewItem

                For Each lst In Me.lstReportes.Lista.Items
                    ' Visibility follows the checked state in lstReportes. A column tagged -1
                    ' stays hidden even when it is checked.
                    .Filtro.Columns.Item(CInt(lst.Tag)).Visible = lst.Checked And CInt(.Filtro.Columns.Item(CInt(lst.Tag)).Tag) > -1
                Next

            End With

            Me.celdatos.Add(celTotal, NombreFiltro)

        Else
            celTotal = CType(celdatos.Item(NombreFiltro), DrataLor.Estructuras.celTotalFiltro)
        End If

        ' Revisado is set for both new and reused grids. Any grid touched in this run therefore
        ' outlives MarcarOpcionesColumnas(False).
        celTotal.Revisado = True
        Return celTotal

    End Function

    ''' <summary>
    ''' This returns the first control on the selected tab as a grid, or Nothing when the tab is
    ''' empty. With Soporte it returns only a grid whose Tag is 1, so the main dgRango, tagged "0",
    ''' gives Nothing.
    ''' </summary>
    Private Function ListadoSeleccionado(Optional ByVal Soporte As Boolean = True) As DataGridView

        'objeto tabcontrol
        If TabControl1.SelectedTab.Controls.Count = 0 Then Return Nothing

        Dim ctl As Control = Me.TabControl1.SelectedTab.Controls.Item(0)

        If CByte(CType(ctl, DataGridView).Tag) = 1 Or Soporte = False Then

            Return CType(ctl, DataGridView)

        End If

        Return Nothing
    End Function

    ''' <summary>
    ''' Paso 1 suspends layout, and any other value resumes it.
    ''' </summary>
    Private Sub EstablecerDibujo(ByVal paso As Byte)

        If paso = 1 Then
            dgRango.SuspendLayout()
        Else
            dgRango.ResumeLayout()
        End If

        For Each listado As DrataLor.Estructuras.celTotalFiltro In celdatos
            If paso = 1 Then
                listado.Filtro.SuspendLayout()
            Else
                listado.Filtro.ResumeLayout()
            End If
        Next

    End Sub

    Private Sub AgregarTotales()
        Dim Columnas() As String

        AppGlobals.Functions.AgregarLineaSuma(dgRango, "dgCodigo", _datosEmpresa.DecimalImportesVenta)
        Columnas = New String() {"dgDto2", "dgDto", "dgPrecioCosto", "dgPrecioCompra"}
        AppGlobals.Functions.ProcesarColumnaSuma(dgRango, Columnas, dgRango.RowCount - 1, "dgCodigo", 0, Nothing)

        For Each listado As DrataLor.Estructuras.celTotalFiltro In celdatos

            ' Totales is skipped because it gets its own sum line in CrearListadoTotales.
            If listado.NombreFiltro <> "Totales" Then

                AppGlobals.Functions.AgregarLineaSuma(listado.Filtro, "descripListado", _datosEmpresa.DecimalImportesVenta)
                Columnas = New String() {"dgDto2", "dgDto", "dgPrecioCosto", "dgPrecioCompra", ""}
                AppGlobals.Functions.ProcesarColumnaSuma(listado.Filtro, Columnas, listado.Filtro.RowCount - 1, "dgImporteDiferencia", 0, Nothing)

            End If

        Next

    End Sub

    Private Sub ImprimirListado(ByVal Listado As System.Windows.Forms.DataGridView)

        Dim Columnas() As String = New String() {"descripListado"}
        Dim SinColumnas() As String = New String() {}
        Dim Titulo As String = frmConf.NombreReporte & "" & Text & "" & config_fecha.RangoFecha & "" & CType(Listado.Parent, TabPage).Text
        Dim Impresor As GridPrinter = New GridPrinter(Listado, Titulo, Empresa, True, Columnas, SinColumnas, False)

        ' The printer is disposed even if printing or preview throws.
        Try
            Impresor.PrintOrPreview(AddressOf GeneralHabilitado, Me)
        Finally
            CType(Impresor, IDisposable).Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' The last dgRango row is dropped before a run, because AgregarTotales appends a sum line
    ''' after each run. Each grid is then reset in place.
    ''' </summary>
    Private Sub ControlesPantalla()

        If dgRango.RowCount > 0 Then
            dgRango.RowCount -= 1
        End If

        For Each Columnas As DrataLor.Estructuras.celTotalFiltro In celdatos

            Columnas.Reiniciar()

        Next

    End Sub

    ''' <summary>
    ''' Totales is laid out per group as one title row, all source rows including the sum line, then
    ''' one blank separator row. With two groups of 3 data rows plus a sum line each, that is rows
    ''' 0-5 and 6-11, 12 rows before the grand sum line. TotalFilas is 3 + 3 = 6.
    ''' </summary>
    Private Sub CrearListadoTotales()
        Dim Fila As Integer
        Dim Totales As DrataLor.Estructuras.celTotalFiltro
        Dim Origen As DataGridViewRow
        Dim Columna As Integer
        Dim listado As DrataLor.Estructuras.celTotalFiltro
        Dim Columnas() As String
        Dim k As Integer
        Dim Estilo As Integer
        Dim EstiloTitulo As DataGridViewCellStyle
        Dim TotalFilas As Integer = 0

        For Each listado In celdatos
            If listado.NombreFiltro <> "Totales" Then
                TotalFilas = TotalFilas + (listado.Filtro.RowCount - 1)
            End If
        Next

        EstiloTitulo = New DataGridViewCellStyle

        With EstiloTitulo
            .Font = New Font(dgRango.ColumnHeadersDefaultCellStyle.Font, FontStyle.Bold)
            .BackColor = AppGlobals.ColorPalette.FondoPrincipal
            .ForeColor = AppGlobals.ColorPalette.TextoPrincipal
            .SelectionBackColor = AppGlobals.ColorPalette.FondoPrincipal
            .SelectionForeColor = AppGlobals.ColorPalette.TextoPrincipal
        End With

        AppGlobals.Functions.IniciarProgreso(1, True, TotalFilas, Me.FindForm)

        Totales = AgregarResumenFiltro("Totales", AppGlobals.Variables.MostrarSistema("26", 54))

        Fila = -1

        For Each listado In celdatos

            If listado.NombreFiltro <> "Totales" Then

                Fila = Fila + 1
                Totales.Filtro.RowCount = Fila + 1
                Totales.Filtro.Rows(Fila).DefaultCellStyle = EstiloTitulo

                With Totales.Filtro.Rows(Fila).Cells
                    For k = 0 To listado.Filtro.ColumnCount - 1
                        .Item(k).Style = EstiloTitulo
                        .Item(k).Value = String.Empty
                    Next
                    .Item("").Value = listado.Tab.Text
                End With

                Totales.Filtro.RowCount += listado.Filtro.RowCount

                For Each Origen In listado.Filtro.Rows

                    AppGlobals.Functions.Avanzar()

                    Fila = Fila + 1

                    With Totales.Filtro.Rows(Fila)

                        .Tag = Origen.Tag

                        For Columna = 0 To Origen.Cells.Count - 1
                            .Cells(Columna).Value = Origen.Cells(Columna).Value
                            .Cells(Columna).Tag = Origen.Cells(Columna).Tag
                        Next

                        ' Only each group's last row, its sum line, keeps the source cell styles.
                        ' That way the copied subtotals look like they do in their own tab.
                        If Origen.Index = listado.Filtro.RowCount - 1 Then
                            For Estilo = 0 To Origen.Cells.Count - 1
                                .Cells(Estilo).Style = Origen.Cells(Estilo).Style
                            Next
                        End If

                    End With

                Next

                Fila = Fila + 1
                Totales.Filtro.RowCount = Fila + 1

            End If

        Next

        AppGlobals.Functions.AgregarLineaSuma(Totales.Filtro, "descripListado", _datosEmpresa.DecimalImportesVenta, EstiloTitulo)
        Columnas = New String() {"dgDto2", "dgDto", "dgPrecioCosto", "dgPrecioCompra", ""}
        AppGlobals.Functions.ProcesarColumnaSuma(Totales.Filtro, Columnas, Totales.Filtro.RowCount - 1, "dgImporteDiferencia", TotalFilas, Nothing)

        AppGlobals.Functions.TerminarProgreso()

    End Sub

#End Region

#End Region

    ''' <summary>
    ''' In the same window the header is refreshed, the controls reload from the new profile, and
    ''' the report reruns only when the profile has a name. A new window gets the index negated,
    ''' which CargarFicha reverses.
    ''' </summary>
    Private Sub CambiarFlujo(ByVal NuevaVentana As Boolean, ByVal IndiceReporte As Long)

        If Not NuevaVentana Then

            AppGlobals.SetPanelValue(ObtenerPanelCabecera().Controls.Item(StringDecoder.GetString(-943674371)), StringDecoder.GetString(-943628425), frmConf.NombreReporte, 0)

            RecargarListas()

            If frmConf.NombreReporte <> String.Empty Then
                CargarReporte()
            End If

        Else

            AppGlobals.OpenFormByName("frm_rInventarioResumen", Empresa, -IndiceReporte, 0, 0, 0, 0, Nothing, Nothing, Nothing, Nothing, Nothing, False, 0, 0, 0)

        End If

    End Sub

    Private Sub ModificadoDatos(ByVal Valor As Boolean)

        ' The Guardar button follows the profile's modified flag.
        AppGlobals.Functions.BotonEnabled(Visor, "Guardar", Valor)

    End Sub

    Private Sub buscador_Buscar(ByRef Listado As System.Windows.Forms.DataGridView, ByRef Barra As System.Windows.Forms.ToolStrip) Handles buscador.Buscar

        ' Search works on the grid of the current tab whatever its Tag.
        Listado = ListadoSeleccionado(False)
        Barra = Visor

    End Sub

    Private Sub TabControl1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabControl1.Click
        Dim dg As DataGridView
        Dim k As Integer

        AppGlobals.Functions.DarFoco(TabControl1.SelectedTab.Controls.Item(0), False)

        buscador.Borrar(String.Empty)
        buscador.MostrarTodo(ListadoSeleccionado(False))

        With ListadoSeleccionado(False)
            ' Toggling ScrollBars off and on makes the grid rebuild its scroll bars for the newly
            ' shown tab.
            .ScrollBars = System.Windows.Forms.ScrollBars.None
            .ScrollBars = System.Windows.Forms.ScrollBars.Both
        End With

        dg = ListadoSeleccionado(False)

        If dg.SelectedRows.Count > 0 Then
            For k = 0 To dg.ColumnCount - 1
                ' FirstDisplayedCell cannot be a hidden cell, so the first visible cell of the
                ' selected row is used.
                If dg.SelectedRows(0).Cells(k).Visible Then
                    dg.FirstDisplayedCell = dg.SelectedRows(0).Cells(k)
                    Exit For
                End If
            Next
        End If

    End Sub

    ''' <summary>
    ''' Only the column list named pnlCamposFiltro is handled. IndiceColumna is the column index
    ''' stored in CargarFicha, and the change applies to every grid, Totales included.
    ''' </summary>
    Private Sub HayUnSeleccionado(ByVal Lista As DrataLor.ocxListaComando, ByVal IndiceColumna As Long, ByVal Valor As Boolean, ByVal Texto As String)

        Select Case Lista.Name

            Case "pnlCamposFiltro"

                For Each listado As DrataLor.Estructuras.celTotalFiltro In celdatos

                    With listado.Filtro.Columns.Item(CInt(IndiceColumna))
                        If .Visible <> Valor Then
                            .Visible = Valor
                        End If
                    End With

                Next

        End Select

    End Sub

    ''' <summary>
    ''' Closing is cancelled when ConfirmarReporte refuses. A profile without a name is saved before
    ''' the base closing logic runs.
    ''' </summary>
    Protected Overrides Sub frmDatos_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs)

        'obliga a guardar antes de salir
        If Not frmConf.ConfirmarReporte() Then
            e.Cancel = True
            Exit Sub
        End If

        If frmConf.NombreReporte.Length = 0 Then
            frmConf.GuardarReporte()
        End If

        MyBase.frmDatos_FormClosing(sender, e)

    End Sub

    'saber que se ha marcado o no. 
    Private Sub chkEjecutar_CheckedChanged(sender As Object, e As EventArgs) Handles chkEjecutar.CheckedChanged
        ' The two boxes exclude each other. Clearing the other box re-enters its handler, which
        ' does nothing because that box is now unchecked. A profile with both set to 1 ends with
        ' only chkEjecutar checked.
        If Me.chkEjecutar.Checked Then Me.chkExcelManual.Checked = False
    End Sub

    Private Sub chkExcelManual_CheckedChanged(sender As Object, e As EventArgs) Handles chkExcelManual.CheckedChanged
        ' This mirrors chkEjecutar_CheckedChanged.
        If Me.chkExcelManual.Checked Then Me.chkEjecutar.Checked = False
    End Sub

End Class
