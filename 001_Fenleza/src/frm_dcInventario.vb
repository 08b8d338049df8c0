' Shows, for each line item of a sale, pending sale or quotation, its code, description and
' quantity next to the stock available in each warehouse, as a grid. Cargar must be called first.
' It stores the company, the items and the document type, and loads company settings into
' mCelEmpresa. It then builds the columns with CargarEncabezadoTabla and fills the rows by
' document type. Available stock is always existence minus reserved for a product in a warehouse,
' and only the warehouse columns that receive a value are made visible. For pending sales an
' Aplicar button can pass every item and its warehouse to a movement form.
Imports DrataLor

Public Class frm_dcInventario
    Private mEmpresa As Long
    ''' <summary>
    ''' Filled by MostrarDatosEmpresa in Cargar; its TecnicoAlmacen and DecimalCantidades values
    ''' drive the column formats and the nopuesto filter, so it must be loaded before
    ''' CargarEncabezadoTabla runs.
    ''' </summary>
    Private mCelEmpresa As Estructuras.celEmpresa
    ''' <summary>
    ''' Collection of celPartida items read in Cargar and read again in TraspasoExistencias, so it
    ''' has to keep its items until Aplicar is clicked.
    ''' </summary>
    Private mProductos As Collection
    Private mTipoDocumento As Estructuras.dcTipoObjeto

    ''' <summary>
    ''' Stays True from creation until FormClosing sets it to False.
    ''' </summary>
    Public Abierto As Boolean = True

    ''' <summary>
    ''' The parameters shadow the fields of the same names, so the Me. prefix is what stores them;
    ''' mIndiceVendedor is only read for the two sale types.
    ''' </summary>
    Public Sub Cargar(ByVal mEmpresa As Long, ByVal mProductos As Collection, ByVal mIndiceVendedor As Long, ByVal mTipoDocumento As Estructuras.dcTipoObjeto)
        Me.mEmpresa = mEmpresa
        Me.mProductos = mProductos
        Me.mTipoDocumento = mTipoDocumento

        AppGlobals.Variables.MostrarDatosEmpresa(AppGlobals.Connection, mCelEmpresa, Me.mEmpresa, False)

        ' CargarEncabezadoTabla reads mTipoDocumento, so the assignment above must come before
        ' this call.
        AppGlobals.Languages.CargarOpcionesVentana(Me, 1, Nombre, False, True, Nothing, False, Nothing)

        CargarEncabezadoTabla()

        AppGlobals.Connection.HoraServidor()

        ' Drops rows from any earlier load before new ones are appended with RowCount += 1.
        dgvPartidas.Rows.Clear()

        Select Case Me.mTipoDocumento
            Case Estructuras.dcTipoObjeto.Venta, Estructuras.dcTipoObjeto.VentaTicket
                ' With no seller index (zero or less) nothing is added for sale documents and the
                ' grid stays empty.
                If mIndiceVendedor > 0 Then
                    For Each mCelPartida As Estructuras.celPartida In Me.mProductos
                        Dim mDescripcionProducto As String = String.Empty
                        Dim mFactorUnidadBasicaInventario As Long = 0

                        AppGlobals.Variables.MostrarProducto_FactorUnidadBasica(AppGlobals.Connection, mCelPartida.IndiceProducto, mDescripcionProducto, mFactorUnidadBasicaInventario)

                        ' Adds one empty row and then writes into it as the last row, RowCount -
                        ' 1.
                        dgvPartidas.RowCount += 1
                        With dgvPartidas.Rows(dgvPartidas.RowCount - 1).Cells
                            .Item("frescoProducto").Value = mCelPartida.CodigoProducto
                            .Item("frescoDescripcion").Value = mDescripcionProducto
                            .Item("frescoCantidad").Value = mCelPartida.CantidadMaxima

                            Dim bEncontrado1 As Byte = 0

                            ' Without this permission only one warehouse is shown: the one
                            ' assigned to this seller for the item's IndiceClasificacion, or else
                            ' a fallback. With it, every warehouse of the users in the current
                            ' user's work groups is listed.
                            If LicenseManager.HasPermission("grpVentasTodasSucursales", Me.mEmpresa) = False Then
                                Using mPartidas As DataTable = AppGlobals.Connection.Consultar("SELECT U.* FROM usuarios_almacenes U WHERE noalmacen <> 0 AND nocliente = " & mCelPartida.IndiceClasificacion & " AND nousuario = " & mIndiceVendedor, True)
                                    If mPartidas.Rows.Count > 0 Then
                                        Dim mCeldas As DataRow = mPartidas.Rows(0)
                                        ' Available is existence minus reserved, for example 10 in
                                        ' stock with 3 reserved gives 7.
                                        Dim mDisponible As Decimal = AppGlobals.Connection.VerificarExistencia(mCelPartida.IndiceProducto, mCeldas("noalmacen")) - AppGlobals.Connection.VerificarApartados(mCelPartida.IndiceProducto, mCeldas("noalmacen"))
                                        ' The column key is "col" plus the warehouse number, e.g.
                                        ' warehouse 12 gives "col12". It relies on
                                        ' CargarEncabezadoTabla having created that column from
                                        ' usuarios_bodegas.
                                        dgvPartidas.Columns("col" & CStr(CLng(mCeldas("noalmacen")))).Visible = True
                                        .Item("col" & CStr(CLng(mCeldas("noalmacen")))).Value = mDisponible

                                        ' The warehouse code is written only when the item has no
                                        ' warehouse of its own (IndiceAlmacen = 0).
                                        If mCelPartida.IndiceAlmacen = 0 Then
                                            .Item("frescoAlmacen").Value = AppGlobals.Variables.MostrarCodigoAlmacen(AppGlobals.Connection, mCeldas("noalmacen"), String.Empty)
                                        End If

                                        ' Marks that the seller-specific row was found so the
                                        ' fallback query below is skipped.
                                        bEncontrado1 = 1
                                    End If
                                End Using

                                ' Fallback for any user: the row with the lowest noalmacen for the
                                ' item's classification, through ORDER BY with LIMIT 1.
                                If bEncontrado1 = 0 Then
                                    Using mPartidas As DataTable = AppGlobals.Connection.Consultar("SELECT U.* FROM usuarios_almacenes U WHERE noalmacen <> 0 AND nocliente = " & mCelPartida.IndiceClasificacion & " ORDER BY U.noalmacen LIMIT 1", True)
                                        If mPartidas.Rows.Count > 0 Then
                                            Dim mCeldas As DataRow = mPartidas.Rows(0)
                                            Dim mDisponible As Decimal = AppGlobals.Connection.VerificarExistencia(mCelPartida.IndiceProducto, mCeldas("noalmacen")) - AppGlobals.Connection.VerificarApartados(mCelPartida.IndiceProducto, mCeldas("noalmacen"))
                                            dgvPartidas.Columns("col" & CStr(CLng(mCeldas("noalmacen")))).Visible = True
                                            .Item("col" & CStr(CLng(mCeldas("noalmacen")))).Value = mDisponible

                                            If mCelPartida.IndiceAlmacen = 0 Then
                                                .Item("frescoAlmacen").Value = AppGlobals.Variables.MostrarCodigoAlmacen(AppGlobals.Connection, mCeldas("noalmacen"), String.Empty)
                                            End If
                                        End If
                                    End Using
                                End If
                            Else
                                ' Builds the text placed inside the IN list below: NULL, which matches no user,
                                ' then every user number of the current user's work groups,
                                ' separated by commas. A user in several groups repeats, which
                                ' does not change the IN result.
                                Dim mGrupos As String = "NULL"

                                For Each mGrupoTrabajo As Long In LicenseManager.CurrentUser.IndicesGrupoTrabajo
                                    Using mUsuarios As DataTable = AppGlobals.Connection.Consultar("SELECT * FROM usuarios_grupos where nogrupo = " & mGrupoTrabajo & " AND nosucursal = " & 4 & " AND nodepartamento = " & 13 & " AND noestatus = " & CByte(49) & "", True)
                                        For Each mCeldas As DataRow In mUsuarios.Rows
                                            mGrupos += "," & CStr(mCeldas("nousuario"))
                                        Next
                                    End Using
                                Next

                                ' This closes the IN list opened in the query below, e.g. users 5
                                ' and 8 give "NULL,5,8)" and so "nousuario IN (NULL,5,8) AND
                                ' noempresa = ...". With no users, IN (NULL) returns no rows.
                                mGrupos += ")"

                                Dim mSucursalEmpresa As String = String.Empty

                                ' Same rule as in CargarEncabezadoTabla and VentasPendientes: when
                                ' TecnicoAlmacen is 0 the rows are limited by nopuesto.
                                If Me.mCelEmpresa.TecnicoAlmacen = 0 Then
                                    mSucursalEmpresa = "AND nopuesto = 4"
                                End If

                                Using mPartidas As DataTable = AppGlobals.Connection.Consultar("SELECT * FROM usuarios_almacenes U WHERE noalmacen <> 0 AND nousuario IN (" & mGrupos & " AND noempresa = " & Me.mEmpresa & " " & mSucursalEmpresa, True)
                                    ' Each row writes its warehouse's available stock. When
                                    ' IndiceAlmacen is 0 each row also overwrites frescoAlmacen,
                                    ' so the last row's warehouse code is the one left.
                                    For Each mCeldas As DataRow In mPartidas.Rows
                                        Dim mDisponible As Decimal = AppGlobals.Connection.VerificarExistencia(mCelPartida.IndiceProducto, mCeldas("noalmacen")) - AppGlobals.Connection.VerificarApartados(mCelPartida.IndiceProducto, mCeldas("noalmacen"))
                                        dgvPartidas.Columns("col" & CStr(CLng(mCeldas("noalmacen")))).Visible = True
                                        .Item("col" & CStr(CLng(mCeldas("noalmacen")))).Value = mDisponible

                                        If mCelPartida.IndiceAlmacen = 0 Then
                                            .Item("frescoAlmacen").Value = AppGlobals.Variables.MostrarCodigoAlmacen(AppGlobals.Connection, mCeldas("noalmacen"), String.Empty)
                                        End If
                                    Next
                                End Using
                            End If
                        End With
                    Next
                End If
            ' Pending sales: every item gets a row with its own warehouse and its reserved
            ' quantity, and availability is shown for every warehouse of the company, with no
            ' seller filter.
            Case Estructuras.dcTipoObjeto.VentasPendientes
                For Each mCelPartida As Estructuras.celPartida In Me.mProductos

                    Dim mDescripcionProducto As String = String.Empty
                    Dim mFactorUnidadBasicaInventario As Long = 0

                    AppGlobals.Variables.MostrarProducto_FactorUnidadBasica(AppGlobals.Connection, mCelPartida.IndiceProducto, mDescripcionProducto, mFactorUnidadBasicaInventario)

                    dgvPartidas.RowCount += 1
                    With dgvPartidas.Rows(dgvPartidas.RowCount - 1).Cells
                        .Item("frescoProducto").Value = mCelPartida.CodigoProducto
                        .Item("frescoDescripcion").Value = mDescripcionProducto
                        .Item("frescoCantidad").Value = mCelPartida.CantidadMaxima

                        ' frescoEnvase holds the quantity reserved for this specific line item
                        ' (IndicePartida), not the product's total reserved stock.
                        .Item("frescoEnvase").Value = AppGlobals.Connection.VerificarApartadosPartida(mTipoDocumento, mCelPartida.IndicePartida, True)
                        .Item("frescoAlmacen").Value = AppGlobals.Variables.MostrarCodigoAlmacen(AppGlobals.Connection, mCelPartida.IndiceAlmacen, String.Empty)

                        Dim mGrupos As String = String.Empty

                        If Me.mCelEmpresa.TecnicoAlmacen = 0 Then
                            mGrupos = "AND nopuesto = 4"
                        End If

                        Using mPartidas As DataTable = AppGlobals.Connection.Consultar("SELECT * FROM usuarios_almacenes U WHERE noalmacen <> 0 AND noempresa = " & Me.mEmpresa & " " & mGrupos, True)
                            For Each mCeldas As DataRow In mPartidas.Rows
                                Dim mDisponible As Decimal = AppGlobals.Connection.VerificarExistencia(mCelPartida.IndiceProducto, mCeldas("noalmacen")) - AppGlobals.Connection.VerificarApartados(mCelPartida.IndiceProducto, mCeldas("noalmacen"))
                                dgvPartidas.Columns("col" & CStr(CLng(mCeldas("noalmacen")))).Visible = True
                                .Item("col" & CStr(CLng(mCeldas("noalmacen")))).Value = mDisponible
                            Next
                        End Using
                    End With
                Next
            ' Quotations: one row per stock lot in the item's warehouse that holds at least the
            ' item's quantity, so an item with no such lot produces no row.
            Case Estructuras.dcTipoObjeto.Cotizacion
                For Each mCelPartida As Estructuras.celPartida In Me.mProductos

                    Dim mMetodoCosteo As String = String.Empty

                    ' The lot order follows the costing method: newest entry date first for UEPS,
                    ' oldest first otherwise. Lots with the all-zero entry date are excluded in
                    ' both cases.
                    If mCelPartida.MetodoCosteo = Estructuras.prMetodoCosteo.UEPS Then
                        mMetodoCosteo = "AND fechaingreso <> '0000-00-00 00:00:00' ORDER BY fechaingreso DESC"
                    Else
                        mMetodoCosteo = "AND fechaingreso <> '0000-00-00 00:00:00' ORDER BY fechaingreso"
                    End If

                    ' CInt rounds the maximum quantity before the comparison, e.g. 2.6 becomes 3,
                    ' so a lot holding exactly 2.6 would not match.
                    Using mPartidas As DataTable = AppGlobals.Connection.Consultar("SELECT * FROM existenciasxalmacen WHERE noproducto = " & mCelPartida.IndiceProducto & " AND noalmacen = " & mCelPartida.IndiceAlmacen & " AND cantidad >= " & CInt(mCelPartida.CantidadMaxima) & " " & mMetodoCosteo, True)
                        For Each mCeldas As DataRow In mPartidas.Rows

                            Dim mDescripcionProducto As String = String.Empty
                            Dim mFactorUnidadBasicaInventario As Long = 0

                            ' The description is looked up again for every lot of the same item.
                            AppGlobals.Variables.MostrarProducto_FactorUnidadBasica(AppGlobals.Connection, mCelPartida.IndiceProducto, mDescripcionProducto, mFactorUnidadBasicaInventario)

                            dgvPartidas.RowCount += 1
                            With dgvPartidas.Rows(dgvPartidas.RowCount - 1).Cells
                                .Item("frescoProducto").Value = mCelPartida.CodigoProducto
                                .Item("frescoDescripcion").Value = mDescripcionProducto
                                .Item("frescoCantidad").Value = mCelPartida.CantidadMaxima
                                .Item("frescoAlmacen").Value = AppGlobals.Variables.MostrarCodigoAlmacen(AppGlobals.Connection, mCelPartida.IndiceAlmacen, String.Empty)
                                ' frescoUnidad shows the lot's container number as text when
                                ' present.
                                If Not mCeldas.IsNull("noenvase") Then .Item("frescoUnidad").Value = CStr(mCeldas("noenvase"))
                                ' Quantity rule: start from CantidadMaxima, replace it with
                                ' cpaquete when present, then if the lot holds more than cpaquete
                                ' use the smaller of the lot quantity and CantidadMaxima. With
                                ' cpaquete 5, cantidad 20 and max 12 the result is 12. With
                                ' cantidad 8 it is 8. With cpaquete 10 and cantidad 6 it stays 10.
                                If Not mCeldas.IsNull("cpaquete") Then
                                    .Item("frescoCantidad").Value = mCeldas("cpaquete")

                                    If Not mCeldas.IsNull("cantidad") AndAlso CInt(mCeldas("cpaquete")) < CInt(mCeldas("cantidad")) Then
                                        If CInt(mCeldas("cantidad")) > mCelPartida.CantidadMaxima Then
                                            .Item("frescoCantidad").Value = mCelPartida.CantidadMaxima
                                        Else
                                            .Item("frescoCantidad").Value = CInt(mCeldas("cantidad"))
                                        End If
                                    End If
                                End If
                            End With
                        Next
                    End Using
                Next
            ' Any other document type leaves the grid with headers only.
            Case Else
                Exit Sub
        End Select
    End Sub

    Private Sub frm_dcInventario_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Abierto = False
    End Sub

    ''' <summary>
    ''' Key passed to the language and grid helpers to look up window options, column labels and
    ''' toolbar buttons for this form.
    ''' </summary>
    Public ReadOnly Property Nombre() As String
        Get
            Return "frm_dcInventario"
        End Get
    End Property

    ''' <summary>
    ''' Builds the fixed columns and one column per warehouse. The extra columns start hidden, and
    ''' only those that fit the document type are shown.
    ''' </summary>
    Private Sub CargarEncabezadoTabla()
        With dgvPartidas
            AppGlobals.AddGridColumn(Nombre, dgvPartidas, "frescoDescripcion", 1, 250, DataGridViewContentAlignment.BottomLeft, Estructuras.tvTipoCampo.Texto, 0, String.Empty)
            AppGlobals.AddGridColumn(Nombre, dgvPartidas, "frescoProducto", 2, 80, DataGridViewContentAlignment.BottomCenter, Estructuras.tvTipoCampo.Texto, 0, String.Empty)
            AppGlobals.AddGridColumn(Nombre, dgvPartidas, "frescoCantidad", 3, 100, DataGridViewContentAlignment.BottomRight, Estructuras.tvTipoCampo.DecimalSuperior, mCelEmpresa.DecimalCantidades, String.Empty)
            AppGlobals.AddGridColumn(Nombre, dgvPartidas, "frescoEnvase", 6, 100, DataGridViewContentAlignment.BottomRight, Estructuras.tvTipoCampo.DecimalSuperior, mCelEmpresa.DecimalCantidades, String.Empty)
            AppGlobals.AddGridColumn(Nombre, dgvPartidas, "frescoAlmacen", 5, 80, DataGridViewContentAlignment.MiddleCenter, Estructuras.tvTipoCampo.DecimalSuperior, mCelEmpresa.DecimalCantidades, String.Empty)
            AppGlobals.AddGridColumn(Nombre, dgvPartidas, "frescoUnidad", 7, 80, DataGridViewContentAlignment.MiddleCenter, Estructuras.tvTipoCampo.DecimalSuperior, mCelEmpresa.DecimalCantidades, String.Empty)

            Dim mFiltroTecnico As String = String.Empty

            If mCelEmpresa.TecnicoAlmacen = 0 Then
                mFiltroTecnico = "AND nopuesto = 4"
            End If

            ' One column per active usuarios_bodegas row, named "col" plus noalmacen, with a
            ' header of the language text, a line feed and the warehouse number. Each starts
            ' hidden until Cargar writes a value into it.
            Using mPartidas As DataTable = AppGlobals.Connection.Consultar("SELECT * FROM usuarios_bodegas WHERE activo = 1 AND noempresa = " & mEmpresa & " " & mFiltroTecnico, True)
                For Each mCeldas As DataRow In mPartidas.Rows
                    AppGlobals.AddGridColumn(Nombre, dgvPartidas, "col" & CStr(mCeldas("noalmacen")), 0, 80, DataGridViewContentAlignment.BottomRight, Estructuras.tvTipoCampo.DecimalSuperior, mCelEmpresa.DecimalCantidades, AppGlobals.Languages.MensajePantallaReferencia(Nombre, "dgvPartidas", 4, String.Empty) & vbLf & CStr(mCeldas("noalmacen")))
                    dgvPartidas.Columns("col" & CStr(mCeldas("noalmacen"))).Visible = False
                Next
            End Using

            ' Unit, reserved and warehouse columns are hidden by default and revealed below per
            ' document type.
            .Columns("frescoUnidad").Visible = False
            .Columns("frescoEnvase").Visible = False
            .Columns("frescoAlmacen").Visible = False

            Select Case mTipoDocumento
                Case Estructuras.dcTipoObjeto.VentasPendientes
                    ' The Aplicar button exists only for pending sales and only with this
                    ' permission; it is routed to Cmd_Click.
                    If LicenseManager.HasPermission("ModificarPreciosCotizacion", mEmpresa) Then
                        AppGlobals.AddToolStripSeparator(ToolStrip, "tsArrows", String.Empty)
                        AppGlobals.AddToolStripButton(Nombre, ToolStrip, "tsAplicar", 1, "Aplicar", String.Empty, 0, New EventHandler(AddressOf Cmd_Click), String.Empty, 1)
                    End If

                    .Columns("frescoEnvase").Visible = True
                    .Columns("frescoAlmacen").Visible = True
                Case Estructuras.dcTipoObjeto.Cotizacion
                    .Columns("frescoUnidad").Visible = True
            End Select
        End With
    End Sub

    ''' <summary>
    ''' Dispatches on the clicked ToolStripItem's Name; any other name does nothing.
    ''' </summary>
    Private Sub Cmd_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Select Case DirectCast(sender, ToolStripItem).Name
            Case "tsSalir" : Me.Close()
            Case "tsAplicar" : TraspasoExistencias()
        End Select
    End Sub

    ''' <summary>
    ''' Opens a movement form through OpenFormInstance and adds one line per item, setting that
    ''' line's transfer warehouse to the item's IndiceAlmacen.
    ''' </summary>
    Private Sub TraspasoExistencias()
        Dim mMovimiento As frm_alMovimiento = DirectCast(AppGlobals.OpenFormInstance(0, "frm_alMovimiento", mEmpresa, 0, 403, 0, 0, 0, Nothing, Nothing, Nothing, Nothing, Nothing, False, 0, 0, 0), frm_alMovimiento)

        ' The additions are bracketed by IniciarTerminarPartidas(True) and
        ' IniciarTerminarPartidas(False), and every line is added between the two calls.
        mMovimiento.IniciarTerminarPartidas(True)

        For Each mPartida As Estructuras.celPartida In mProductos
            ' The item's product index is mapped through BuscarIndiceIndiceProducto before the
            ' line is added. The returned line's Index is what ties the warehouse assignment on
            ' the next line to this new row.
            Dim mPartidaMovimiento As objCaptura.Captura.capLinea = mMovimiento.AgregarPartida(AppGlobals.Variables.BuscarIndiceIndiceProducto(AppGlobals.Connection, mPartida.IndiceProducto), 0, 0, Nothing, True)
            mMovimiento.AsignarAlmacenTraspaso(mPartida.IndiceAlmacen, mPartidaMovimiento.Index, True)
        Next

        mMovimiento.IniciarTerminarPartidas(False)
    End Sub
End Class
