' Shows a two-grid browser: SummaryGrid lists the matching cards, and LinesGrid lists the document
' lines for the card picked there. LoadDocument stores the filter values and, on its first call
' only, loads company settings and builds the columns and toolbar; it then calls MostrarContenido.
' MostrarContenido fills SummaryGrid with a leading row tagged 0 plus one row per card tagged with
' its ID, then hands the first row's tag to MarcarLineaClave. MarcarLineaClave highlights the
' matching summary row and calls MostrarFicha, which rebuilds LinesGrid from a documents query and
' appends a totals row through SumarColumnasLista. Toolbar clicks and double clicks read record
' IDs kept in cell Tags to open other forms.
Imports DrataLor

Partial Class DocumentLinesPanel

    ''' <summary>
    ''' Guards the one-time setup in LoadDocument, so columns, decimals and toolbar buttons stay as
    ''' built on the first call even if later calls pass a different company, user or object type.
    ''' </summary>
    Private gDatosCargados As Boolean = False
    Private gCodigoEmpresas As Long
    Private gCodigoEjercicio As Long
    Private gMenuID As Long
    Private gCodigoUsuario As Long
    ''' <summary>
    ''' Filled during the first LoadDocument before CrearEstructura runs, because the quantity and
    ''' price columns and the totals row take their decimal places from it.
    ''' </summary>
    Private gEmpresa As Estructuras.celEmpresa
    Private gMenu As String
    Private gTipoNumero As Estructuras.dcTipoObjeto
    ''' <summary>
    ''' Created lazily by SumarColumnasLista and kept, so each refresh of the totals row reuses one
    ''' bold Font instead of allocating a new one.
    ''' </summary>
    Private gFuenteNegrita As Font

    ''' <summary>
    ''' The filter fields are overwritten on every call before MostrarContenido runs, so calling it
    ''' again with other IDs re-runs both queries with the new filters while keeping the first
    ''' layout.
    ''' </summary>
    Friend Sub LoadDocument(ByVal UsuarioID As Long, _
                            ByVal EmpresaID As Long, _
                            ByVal EjercicioID As Long, _
                            ByVal MenuID As Long, _
                            ByVal Menu As String, _
                            ByVal TipoObjeto As Estructuras.dcTipoObjeto)

        'Carga de variables con valores recibidos
        gCodigoEmpresas = EmpresaID
        gCodigoEjercicio = EjercicioID
        gMenuID = MenuID
        gMenu = Menu
        gTipoNumero = TipoObjeto
        gCodigoUsuario = UsuarioID

        ' Company data must be read before CrearEstructura, since the Cantidad and Precio columns
        ' are created with gEmpresa's decimal settings.
        If gDatosCargados = False Then
            'Cargamos empresa
            AppGlobals.Variables.MostrarDatosEmpresa(AppGlobals.Connection, gEmpresa, gCodigoUsuario, False)

            'Cargamos estructura
            CrearEstructura()

            gDatosCargados = True
        End If

        'Cargamos datos en ficha
        MostrarContenido()

    End Sub

    ''' <summary>
    ''' Each block checks whether its grid or toolbar is still empty, so columns and buttons are
    ''' never added twice; the column hiding for Acontecimientos and the search box reset run on
    ''' every call.
    ''' </summary>
    Private Sub CrearEstructura()

        'Ajustamos colores filas
        SummaryGrid.RowsDefaultCellStyle.SelectionBackColor = AppGlobals.ColorPalette.FondoMarco
        SummaryGrid.RowsDefaultCellStyle.SelectionForeColor = AppGlobals.ColorPalette.TextoMarco

        SidebarPanel.BackColor = AppGlobals.ColorPalette.FondoMarco
        GridPanel.BackColor = AppGlobals.ColorPalette.FondoMarco

        With LinesGrid
            If .ColumnCount = 0 Then

                ' Several of these names are looked up elsewhere: double clicks test "Objeto" and
                ' "Ud", and SumarColumnasLista uses "Usuario", "Precio" and "Almacen", so renaming
                ' a column here means changing those lookups too.
                AppGlobals.AddGridColumn(Me.Nombre, LinesGrid, "Objeto", 1, 80, DataGridViewContentAlignment.NotSet, Estructuras.tvTipoCampo.CaracteresCarga, 0, "")
                AppGlobals.AddGridColumn(Me.Nombre, LinesGrid, "Asunto", 2, 90, DataGridViewContentAlignment.MiddleCenter, Estructuras.tvTipoCampo.Fecha, 0, "")
                AppGlobals.AddGridColumn(Me.Nombre, LinesGrid, "Descripcion", 14, 80, DataGridViewContentAlignment.BottomLeft, Estructuras.tvTipoCampo.CaracteresCarga, 0, "")
                AppGlobals.AddGridColumn(Me.Nombre, LinesGrid, "Observaciones", 15, 200, DataGridViewContentAlignment.BottomLeft, Estructuras.tvTipoCampo.CaracteresCarga, 0, "")
                AppGlobals.AddGridColumn(Me.Nombre, LinesGrid, "Usuario", 3, 120, DataGridViewContentAlignment.BottomLeft, Estructuras.tvTipoCampo.CaracteresCarga, 0, "")
                AppGlobals.AddGridColumn(Me.Nombre, LinesGrid, "Fecha Itentificación", 12, 150, DataGridViewContentAlignment.BottomLeft, Estructuras.tvTipoCampo.CaracteresCarga, 0, "")
                AppGlobals.AddGridColumn(Me.Nombre, LinesGrid, "Cliente", 16, 120, DataGridViewContentAlignment.BottomLeft, Estructuras.tvTipoCampo.CaracteresCarga, 0, "")

                'Datos objetos
                AppGlobals.AddGridColumn(Me.Nombre, LinesGrid, "Cantidad", 4, 60, DataGridViewContentAlignment.BottomRight, Estructuras.tvTipoCampo.ImporteSinCalculo, gEmpresa.DecimalCantidades, "")
                AppGlobals.AddGridColumn(Me.Nombre, LinesGrid, "Articulo", 9, 120, DataGridViewContentAlignment.NotSet, Estructuras.tvTipoCampo.CaracteresCarga, 0, "")
                AppGlobals.AddGridColumn(Me.Nombre, LinesGrid, "Precio", 10, 100, DataGridViewContentAlignment.MiddleRight, Estructuras.tvTipoCampo.ImporteSinCalculo, gEmpresa.DecimalImportesVenta, "")
                AppGlobals.AddGridColumn(Me.Nombre, LinesGrid, "Ud", 5, 60, DataGridViewContentAlignment.NotSet, Estructuras.tvTipoCampo.CaracteresCarga, 0, "")
                AppGlobals.AddGridColumn(Me.Nombre, LinesGrid, "Referencia Proveedor", 6, 120, DataGridViewContentAlignment.NotSet, Estructuras.tvTipoCampo.CaracteresCarga, 0, "")
                AppGlobals.AddGridColumn(Me.Nombre, LinesGrid, "Referencia Artículo", 7, 100, DataGridViewContentAlignment.NotSet, Estructuras.tvTipoCampo.CaracteresCarga, 0, "")
                AppGlobals.AddGridColumn(Me.Nombre, LinesGrid, "ObjetoArticulo", 13, 100, DataGridViewContentAlignment.BottomRight, Estructuras.tvTipoCampo.ImporteSinCalculo, 0, "")
                AppGlobals.AddGridColumn(Me.Nombre, LinesGrid, "Almacen", 8, 100, DataGridViewContentAlignment.BottomRight, Estructuras.tvTipoCampo.ImporteSinCalculo, 0, "")
                AppGlobals.AddGridColumn(Me.Nombre, LinesGrid, "Stock", 11, 100, DataGridViewContentAlignment.BottomRight, Estructuras.tvTipoCampo.ImporteSinCalculo, 0, "")
                ' This column gets 6 decimals, while the other ImporteSinCalculo columns except
                ' Cantidad and Precio get 0.
                AppGlobals.AddGridColumn(Me.Nombre, LinesGrid, "Diferencias de precio", 17, 100, DataGridViewContentAlignment.BottomRight, Estructuras.tvTipoCampo.ImporteSinCalculo, 6, "")

            End If
        End With

        If SummaryGrid.ColumnCount = 0 Then
            ' The width of SummaryGrid minus 30 only sets the starting size; Fill mode then
            ' stretches the single column to the grid width.
            AppGlobals.AddGridColumn(Me.Nombre, SummaryGrid, "Texto", 0, SummaryGrid.Width - 30, DataGridViewContentAlignment.NotSet, Estructuras.tvTipoCampo.CaracteresCarga, 0, "")

            SummaryGrid.Columns(0).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            SummaryGrid.Columns(0).CellTemplate.Style.Font = AppGlobals.Variables.FuenteSistemaMenuNormal
            SummaryGrid.Tag = 1

        End If

        'Crear menu contextual
        If Me.ToolBar.Items.Count = 0 Then
            ' The third argument matches the Case labels in ClickMenu, which is how each click is
            ' routed to its action.
            AppGlobals.AddToolStripButton(Me.Nombre, ToolBar, "Detalle facturación", 1, "Detalle facturación", "", 0, AddressOf ClickMenu, "", 1)
            AppGlobals.AddToolStripButton(Me.Nombre, ToolBar, "Alta de incidencias", 2, "Detalle facturación", "", 0, AddressOf ClickMenu, "", 1)

            ' The observations button is left out for Acontecimientos, matching the Descripcion
            ' and Observaciones columns that are hidden for that type further down.
            If gTipoNumero <> Estructuras.dcTipoObjeto.Acontecimientos Then
                AppGlobals.AddToolStripButton(Me.Nombre, ToolBar, "ObservacionesParte", 3, "Observaciones", "", 0, AddressOf ClickMenu, "", 1)
            End If

            ' The report items and the "Abrir documento" button are added only when the user has
            ' the "Controles" permission.
            If LicenseManager.HasPermission("Controles", gCodigoUsuario) Then
                AppGlobals.AddToolStripSeparator(ToolBar, "Separador1", "")
                AppGlobals.AddReportMenuItems(ToolBar, AddressOf ClickMenu, "Listados")
                AppGlobals.AddToolStripButton("", ToolBar, "Abrir documento", 31, "Abrir", "", 0, AddressOf ClickMenu, "", 1)
            End If

            AppGlobals.AddToolStripSeparator(ToolBar, "Separador2", "")
            AppGlobals.AddToolStripButton("", ToolBar, "Actualizar", 15, "Actualizar", "", 0, AddressOf ClickMenu, "", 1)

        End If

        If gTipoNumero = Estructuras.dcTipoObjeto.Acontecimientos Then
            LinesGrid.Columns(gcCampoDescripcion).Visible = False
            LinesGrid.Columns(gcCampoObservaciones).Visible = False
        End If

        'Limpiar Consulta sql
        Me.SearchBox.Cargar(False)
        Me.SearchBox.Borrar("")

    End Sub

    ''' <summary>
    ''' Dispatches on the Name of the clicked ToolStripItem; a name with no matching Case does
    ''' nothing.
    ''' </summary>
    Private Sub ClickMenu(ByVal sender As Object, ByVal e As System.EventArgs)

        Select Case CType(sender, System.Windows.Forms.ToolStripItem).Name
            Case "Listado"
                AppGlobals.Functions.CopiarListado(LinesGrid, True, True)
            Case "Seleccion"
                AppGlobals.Functions.CopiarListado(LinesGrid, False, False)
            Case "Observaciones"
                AppGlobals.Functions.CopiarListado(LinesGrid, False, True)
            Case "Abrir documento"

                ' The target form name is "frmFicha" followed by the menu string from
                ' LoadDocument; the Finally block disposes the printer even when PrintOrPreview
                ' throws.
                Dim FichaItem As New GridPrinter(LinesGrid, "frmFicha" & Me.gMenu, gCodigoUsuario, True, New String() {}, New String() {}, False)
                Try
                    FichaItem.PrintOrPreview(Nothing, Me.FindForm)
                Finally
                    CType(FichaItem, IDisposable).Dispose()
                End Try

            Case "Alta de incidencias"
                AnadirIncidencia()
            Case "Detalle facturación"
                ControlHorasIncidencia()
            Case "ObservacionesParte"
                ObservacionesNoTrabajosParte()
            Case "Actualizar"
                MostrarContenido()
        End Select

    End Sub

    Friend Sub FocusGrid()
        AppGlobals.Functions.DarFoco(Me.LinesGrid, False)
    End Sub

    ''' <summary>
    ''' The ByRef parameters hand the search box the grid and toolbar it must work on.
    ''' </summary>
    Private Sub gdgListado_Buscar(ByRef gGr As DataGridView, ByRef gBox As ToolStrip) Handles SearchBox.Buscar

        gGr = LinesGrid
        gBox = ToolBar
    End Sub

    ''' <summary>
    ''' Any positive company, ejercicio or menu value adds an " AND ..." condition to wTD and
    ''' switches the source from TSCpo to TSPrp. For example, company 0, ejercicio 4 and menu 0 give
    ''' wTD = " AND TSFIC.&lt;user field&gt; = 4 " against TSPrp; with all three at 0, wTD stays
    ''' empty and TSCpo is queried.
    ''' </summary>
    Private Sub MostrarContenido()
        ' The same type list is built again in MostrarFicha, so both grids are limited to the same
        ' object types.
        Dim sTipos As String = "TSFIC.TipoObjeto IN (" & 3L & ", " & 5L & ", " & 11L & ")"
        Dim sConsulta As String

        Dim wTD As String = String.Empty
        Dim wTn As String = "TSCpo"

        If gCodigoEmpresas > 0 Then
            wTD = " AND TSFIC." & gcCampoCodigoEmpresa & " = " & gCodigoEmpresas & " "
            wTn = "TSPrp"
        End If

        If gCodigoEjercicio > 0 Then
            If wTD.Length = 0 Then
                wTD = " AND "
                wTn = "TSPrp"
            Else
                wTD &= " AND "
            End If
            wTD &= "TSFIC." & gcCampoCodigoUsuario & " = " & gCodigoEjercicio & " "
        End If

        If gMenuID > 0 Then
            If wTD.Length = 0 Then
                wTD = " AND "
                wTn = "TSPrp"
            Else
                wTD &= " AND "
            End If
            wTD &= " TSFIC." & gcCampoEstado & " = " & gMenuID & " "
        End If

        'Consultas
        sConsulta = "SELECT DISTINCT TSFIC." & gcCampoCodigoSubTipoObjeto & ", TSFIC.ID FROM " & wTn & _
                    " AS TSFIC WHERE TSFIC.EmpresaID = " & gCodigoUsuario & _
                    " AND TSFIC.TipoFicha = " & 210 & _
                    " AND " & sTipos & _
                    " AND TSFIC.Activo = " & CByte(1) & _
                    " " & wTD & _
                    " ORDER BY 1"

        'Cargamos listado
        SummaryGrid.RowCount = 1
        With SummaryGrid.Rows(0).Cells
            .Item(gcCampoNombre).Value = AppGlobals.Variables.MostrarSistema(cTablasFijas.tbControl, 36)
        End With
        SummaryGrid.Rows(0).Tag = 0

        Using dtDatos As DataTable = AppGlobals.Connection.Consultar(sConsulta, True)
            For Each drFila As DataRow In dtDatos.Rows

                SummaryGrid.RowCount += 1

                With SummaryGrid.Rows(SummaryGrid.RowCount - 1).Cells

                    .Item(gcCampoNombre).Value = CStr(drFila.Item(gcCampoCodigoSubTipoObjeto))

                End With

                ' The card ID kept here is what SummaryGrid_CellClick passes to MarcarLineaClave.
                SummaryGrid.Rows(SummaryGrid.RowCount - 1).Tag = CLng(drFila.Item("ID"))

            Next
        End Using

        'Cargar datos contenidos
        If SummaryGrid.Rows.Count > 0 Then
            MarcarLineaClave(CLng(SummaryGrid.Rows(0).Tag))
        End If

    End Sub

    ''' <summary>
    ''' Rebuilds LinesGrid from the documents joined to their active cards, skipping documents whose
    ''' Estado is 3 and sorting newest first by Fecha, then Numero. An lFichaID of 0 drops the card
    ''' filter; the company and ejercicio filters apply only when their values are positive.
    ''' </summary>
    Private Sub MostrarFicha(ByVal lFichaID As Long)

        Dim sTipos As String = "TSFIC.TipoObjeto IN (" & 3L & ", " & 5L & ", " & 11L & ")"

        Dim sFiltroFicha As String = String.Empty
        Dim sFiltroEmpresa As String = String.Empty
        Dim sFiltroEjercicio As String = String.Empty
        Dim sFiltroMenu As String = String.Empty

        If lFichaID > 0 Then sFiltroFicha = " AND TDOC." & gcCampoCodigoObjeto & " = " & lFichaID & " "
        If gCodigoEmpresas > 0 Then sFiltroEmpresa = " AND TDOC." & gcEmpresa & " = " & gCodigoEmpresas & " "
        If gCodigoEjercicio > 0 Then sFiltroEjercicio = " AND TDOC." & gcEjercicio & " = " & gCodigoEjercicio & " "
        If gMenuID > 0 Then sFiltroMenu = " AND TDOC." & gcCampoTerminoNumero & " = " & gMenuID & " "

        Dim sFiltros As String = sFiltroEmpresa & sFiltroFicha & sFiltroEjercicio
        If sFiltros.Trim.StartsWith(" AND ") Then sFiltros = sFiltros.Trim.Substring(4)

        Dim sOrden As String = " ORDER BY TDOC.Fecha DESC, TDOC.Numero DESC"

        'Consultamos los documentos
        Dim sConDocumentos As String = "SELECT TDOC.* FROM " & cTablasFijas.tbDocumentos & " AS TDOC INNER JOIN " & cTablasFijas.tbFichas & " AS TSFIC " & _
                                       "ON TSFIC.ID = TDOC.FichaID AND TSFIC.TipoFicha = " & 210 & _
                                       " WHERE TDOC.Estado <> " & CByte(3) & _
                                       " AND TSFIC.EmpresaID = " & gCodigoUsuario & _
                                       " AND TSFIC.TipoFicha = " & 210 & _
                                       " AND TSFIC.Activo = " & CByte(1) & _
                                       " AND " & sTipos & _
                                       " " & sFiltroMenu & _
                                       " " & sFiltros & _
                                       " " & sOrden

        'Limpiamos
        LinesGrid.Rows.Clear()

        'Cargamos datos en controles
        Using dtFicha As DataTable = AppGlobals.Connection.Consultar(sConDocumentos, True)

            For Each drFicha As DataRow In dtFicha.Rows

                Dim WObjeto As String = String.Empty
                Dim WFila As DataGridViewRow
                Dim WSubTipo As String = AppGlobals.Variables.MostrarSubTipoObjeto(CLng(drFicha.Item(gcCampoCodigoObjetoRV)))
                Dim WReferenciaArticulo As String = String.Empty
                Dim WDecimales As Decimal = 0
                Dim WClientes As String = String.Empty
                Dim WIDAlbaran As Long = 0
                Dim WReferenciaProveedor As String = String.Empty
                Dim WDescripcion As String = String.Empty
                Dim WObservaciones As String = String.Empty
                Dim WNomArticulo As String = String.Empty

                ' referencia de proveedor 
                If drFicha.IsNull(gcCampoCodigoArticuloExterno) = False Then
                    WReferenciaProveedor = CStr(drFicha.Item(gcCampoCodigoArticuloExterno))
                Else
                    WReferenciaProveedor = String.Empty
                End If

                ' Objeto
                If drFicha.IsNull(gcCampoNombreObjeto) = False Then
                    WObjeto = CStr(drFicha.Item(gcCampoNombreObjeto))
                Else
                    WObjeto = AppGlobals.Variables.MostrarSistema(cTablasFijas.tbControl, 41)
                End If

                'referencia de articulo
                If drFicha.IsNull(gcCampoReferencia) = False Then
                    WReferenciaArticulo = CStr(drFicha.Item(gcCampoReferencia))
                End If

                If drFicha.IsNull(gcCampoDescripcion) = False Then
                    WDescripcion = CStr(drFicha.Item(gcCampoDescripcion))
                End If

                If drFicha.IsNull(gcCampoObservaciones) = False Then
                    WObservaciones = CStr(drFicha.Item(gcCampoObservaciones))
                End If

                ' Nombre articulo de telemarketing 
                If drFicha.IsNull(gcCampoCodigoArticulo) = False Then
                    If CStr(drFicha.Item(gcCampoCodigoArticulo)) <> CStr(drFicha.Item(gcCampoCodigoSubTipoObjeto)) Then
                        WNomArticulo = CStr(drFicha.Item(gcCampoCodigoArticulo))
                    End If
                End If

                'Calculo de importes y cantidades.
                If drFicha.IsNull(gcCampoCantidadRecogida) = False And drFicha.IsNull(gcCantidadEntregada) = False Then
                    WDecimales = CDec(drFicha.Item(gcCampoCantidadRecogida)) - CDec(drFicha.Item(gcCantidadEntregada))
                ElseIf drFicha.IsNull(gcCampoCantidadRecogida) = False And drFicha.IsNull(gcCantidadEntregada) = True Then
                    WDecimales = CDec(drFicha.Item(gcCampoCantidadRecogida))
                ElseIf drFicha.IsNull(gcCampoCantidadRecogida) = True Then
                    WDecimales = CDec(drFicha.Item(gcCampoCantidadPedida))
                End If

                ' The list code builds the displayed reference as series, formatted number and,
                ' when Definitivo is 1, the PrefijoDefinitivo suffix. Its ID goes into the cell
                ' Tag for AnadirIncidencia, which does nothing when the Tag stays 0.
                If drFicha.IsNull(gcCampoCodigoLista) = False Then
                    WClientes = CStr(drFicha.Item(gcCampoSerie)) & Format(drFicha.Item(gcCampoCodigoLista), gcFormatoNumeroDocumento) & CStr(IIf(CByte(drFicha.Item(gcCampoDefinitivo)) = 1, PrefijoDefinitivo, String.Empty))
                    WIDAlbaran = CLng(drFicha.Item(gcCampoIdentificador))
                End If

                LinesGrid.RowCount += 1
                WFila = LinesGrid.Rows(LinesGrid.Rows.Count - 1)
                With WFila.Cells

                    .Item(gcCampoNumero).Value = CStr(drFicha.Item(gcCampoFecha)) & _
                                                 CStr(drFicha.Item(gcCampoHora)) & _
                                                 CStr(IIf(CByte(drFicha.Item(gcCampoSeguimiento)) = 1, PrefijoSeguimiento, String.Empty))
                    ' This Tag is used for sorting; the record ID that ControlHorasIncidencia
                    ' opens is kept in the Tag of the subtype cell.
                    .Item(gcCampoNumero).Tag = CLng(drFicha.Item(gcCampoHoraFecha)) 'para ordenacion 
                    .Item(gcCampoCodigoSubTipoObjeto).Value = drFicha.Item(gcCampoCodigoSubTipoObjeto)
                    .Item(gcCampoCodigoSubTipoObjeto).Tag = CLng(drFicha.Item("FichaID"))
                    .Item(gcCampoTercero).Value = drFicha.Item(gcCampoTercero)
                    .Item(gcCampoCodigoArticulo).Value = WNomArticulo
                    .Item(gcCampoFechaIdentificador).Value = drFicha.Item(gcCampoFechaIdentificador)
                    .Item("ImporteDiferencias").Value = CDec(drFicha.Item("ImporteDiferencias"))
                    .Item("ImporteDiferencias").Tag = 1
                    .Item(gcCampoTipoObjeto).Value = WSubTipo
                    .Item(gcCampoNombreObjeto).Value = WObjeto
                    .Item(gcCampoReferencia).Value = WReferenciaArticulo
                    .Item(gcCampoCantidadPedida).Value = WDecimales
                    .Item(gcCampoCodigoLista).Value = WClientes
                    .Item(gcCampoCodigoLista).Tag = WIDAlbaran
                    .Item(gcCampoNombreArticulo).Value = drFicha.Item(gcCampoNombreArticulo)
                    .Item(gcCampoAlmacen).Value = drFicha.Item(gcCampoAlmacen)
                    .Item(gcCampoDescripcion).Value = WDescripcion
                    .Item(gcCampoObservaciones).Value = WObservaciones
                    .Item(gcCampoObservaciones).Tag = CLng(drFicha.Item(gcCampoCodigoComercioVenta))
                    ' Unit price difference is the line's ImporteDiferencias divided by its
                    ' quantity, for example 12 / 6 = 2; a quantity of zero or less shows 0, so
                    ' there is no division by zero.
                    If WDecimales > 0 Then
                        .Item(gcCampoStockFisico).Value = CDec(drFicha.Item("ImporteDiferencias")) / WDecimales
                    Else
                        .Item(gcCampoStockFisico).Value = 0
                    End If
                    If WReferenciaProveedor.Length > 0 Then
                        .Item(gcCampoObjetoPedido).Value = CLng(WReferenciaProveedor)
                    End If
                End With

                ' The row Tag holds the line's term code; the other IDs live in the Tags of the
                ' subtype, list code and observations cells.
                LinesGrid.Rows(LinesGrid.RowCount - 1).Tag = CLng(drFicha.Item(gcCampoCodigoTermino))

            Next drFicha
        End Using

        'Mostramos las líneas de suma
        SumarColumnasLista()

        ' Selecting the first row gives the toolbar actions a current line right after loading.
        If LinesGrid.Rows.Count > 0 Then
            LinesGrid.Rows(0).Selected = True
        End If
    End Sub

    ''' <summary>
    ''' Passed as the owner name to the column and toolbar helpers in CrearEstructura.
    ''' </summary>
    Public ReadOnly Property Nombre() As String
        Get
            Return "DocumentLinesPanel"
        End Get
    End Property

    ''' <summary>
    ''' The totals line is read as the last row of LinesGrid once AgregarLineaSuma and
    ''' ProcesarColumnaSuma have run. The values in its quantity and ImporteDiferencias cells then
    ''' give an average difference for the unit price cell.
    ''' </summary>
    Private Sub SumarColumnasLista()

        AppGlobals.Functions.AgregarLineaSuma(LinesGrid, "Usuario", gEmpresa.DecimalImportesVenta)

        Dim WColumnasSumar(1) As String
        Dim WFilaLinea As DataGridViewRow
        Dim WDocumentosProcesados As Integer

        WColumnasSumar(0) = "Precio"
        WColumnasSumar(1) = "Almacen"

        AppGlobals.Functions.ProcesarColumnaSuma(LinesGrid, WColumnasSumar, LinesGrid.RowCount - 1, "Precio", 0, Nothing)

        WFilaLinea = LinesGrid.Rows(LinesGrid.RowCount - 1)
        ' Val turns an empty or non-numeric quantity cell into 0, which skips the average below.
        WDocumentosProcesados = CInt(Val(WFilaLinea.Cells.Item(gcCampoCantidadPedida).Value))
        If WDocumentosProcesados > 0 Then

            Dim WStyle As New DataGridViewCellStyle

            WStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            If gFuenteNegrita Is Nothing Then gFuenteNegrita = New Font(LinesGrid.DefaultCellStyle.Font, FontStyle.Bold)
            WStyle.Font = gFuenteNegrita
            WStyle.Format = "N0"

            WFilaLinea.Cells.Item(gcCampoStockFisico).Style = WStyle
            ' The value is the summed difference divided by the summed quantity, for example 120 /
            ' 40 = 3, shown in bold with the N0 format.
            WFilaLinea.Cells.Item(gcCampoStockFisico).Value = CDec(WFilaLinea.Cells.Item("ImporteDiferencias").Value) / WDocumentosProcesados

        End If

    End Sub

    ''' <summary>
    ''' Uses the card ID stored in the subtype cell Tag of the first selected line and returns when
    ''' no line is selected or the ID is 0. The card is read from the cards table, and only a
    ''' Pedidos card opens a form; other types do nothing.
    ''' </summary>
    Private Sub ControlHorasIncidencia()

        Dim dt As DataRow

        If LinesGrid.SelectedRows.Count = 0 Then Exit Sub
        Dim WFicha As Long = CLng(LinesGrid.SelectedRows(0).Cells.Item(gcCampoCodigoSubTipoObjeto).Tag)
        If WFicha = 0 Then Exit Sub

        Dim WTipoFicha As Estructuras.dcTipoObjeto
        Dim TipNumero As Long
        Dim TipTermino As Long
        Using dtFicha As DataTable = AppGlobals.Connection.Consultar("SELECT * FROM " & cTablasFijas.tbFichas & " WHERE ID = " & WFicha, True)
            dt = dtFicha.Rows(0)
            WTipoFicha = CType(dt.Item("TipoFicha"), Estructuras.dcTipoObjeto)

            TipNumero = CLng(dt.Item(gcCampoCodigoObjeto))
            TipTermino = CLng(dt.Item(gcCampoTermino))
            dt = Nothing
        End Using

        Select Case WTipoFicha
            Case Estructuras.dcTipoObjeto.Pedidos
                AppGlobals.OpenFormByName("frmFichaPedidos", gCodigoUsuario, WFicha, WTipoFicha, 0, TipNumero, 0, Estructuras.dcTipoObjeto.Clientes, Nothing, Nothing, Nothing, Nothing, False, 0, 0, 0)
        End Select

    End Sub

    ''' <summary>
    ''' Uses the document ID stored in the list code cell Tag, so lines with no list code stop at
    ''' the zero check. The record is read from the documents table, and only the Gestor type opens
    ''' the incidents form.
    ''' </summary>
    Private Sub AnadirIncidencia()

        Dim dt As DataRow

        'Recuperamos línea
        If LinesGrid.SelectedRows.Count = 0 Then Exit Sub
        Dim WFicha As Long = CLng(LinesGrid.SelectedRows(0).Cells.Item(gcCampoCodigoLista).Tag)
        If WFicha = 0 Then Exit Sub

        Dim WNumero As Long
        Dim WTipoFicha As Estructuras.dcTipoObjeto
        Using dtFicha As DataTable = AppGlobals.Connection.Consultar("SELECT * FROM " & cTablasFijas.tbDocumentos & " WHERE ID = " & WFicha, True)
            dt = dtFicha.Rows(0)
            WTipoFicha = CType(dt.Item("TipoFicha"), Estructuras.dcTipoObjeto)
            WNumero = CLng(dt.Item(gcCampoCodigoObjeto))
            dt = Nothing
        End Using

        'Actualización de estados        
        Select Case WTipoFicha
            Case Estructuras.dcTipoObjeto.Gestor
                AppGlobals.OpenFormByName("frmFichaIncidencias", gCodigoUsuario, WFicha, WNumero, 0, 0, 0, Estructuras.dcTipoObjeto.Ninguno, Nothing, Nothing, Nothing, Nothing, False, 0, 0, 0)
        End Select

    End Sub

    ''' <summary>
    ''' Header double clicks have RowIndex -1 and are ignored. "Objeto" runs the same action as the
    ''' "Detalle facturación" button and "Ud" the same as "Alta de incidencias", both acting on the
    ''' selected line.
    ''' </summary>
    Private Sub LinesGrid_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles LinesGrid.CellDoubleClick

        If e.RowIndex < 0 Then Exit Sub

        Dim WColumna As String = LinesGrid.Columns.Item(e.ColumnIndex).Name
        Select Case WColumna
            Case "Objeto"
                ControlHorasIncidencia()
            Case "Ud"
                AnadirIncidencia()
        End Select

    End Sub

    ''' <summary>
    ''' Every summary row whose Tag equals lItemID is selected. MostrarFicha then runs whether or
    ''' not a row matched, so an unknown ID still reloads LinesGrid with that filter.
    ''' </summary>
    Private Sub MarcarLineaClave(ByVal lItemID As Long)

        Dim fila As DataGridViewRow

        'Buscamos si es uno de estos numeros
        For Each fila In SummaryGrid.Rows
            If CLng(fila.Tag) = lItemID Then
                fila.Selected = True
            End If
        Next

        'Mostramos datos
        MostrarFicha(lItemID)

    End Sub

    Private Sub SummaryGrid_CellClick(ByVal sender As Object, _
                                      ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) _
                                        Handles SummaryGrid.CellClick

        ' Clicks on the header row or row header give negative indexes and are ignored.
        If e.ColumnIndex < 0 Or e.RowIndex < 0 Then Exit Sub
        MarcarLineaClave(CLng(SummaryGrid.Rows(e.RowIndex).Tag))

    End Sub

    ''' <summary>
    ''' AppGlobals.Functions.ItemID returns the ID of the selected line for "Observaciones"; a
    ''' result of 0 means there is nothing to open.
    ''' </summary>
    Private Sub ObservacionesNoTrabajosParte()

        Dim lItemID As Long

        lItemID = AppGlobals.Functions.ItemID(LinesGrid, "Observaciones")
        If lItemID = 0 Then Exit Sub

        AppGlobals.OpenFormByName("frmFichaObservaciones", gCodigoUsuario, lItemID, 0, 0, 0, 0, Estructuras.dcTipoObjeto.Colaboradores, Nothing, Nothing, Nothing, Nothing, False, 0, 0, 0)

    End Sub

End Class
