' Lists one grid line per existing unit of a product and lets the user type a new serial number
' into each line, then records the serials as a correction entry in inventory. Cargar stores the
' company and product ids, and CargarVentana builds the toolbar and the two grid columns.
' CargarDatos then fills the lines from VistaExistencias. While the user types,
' Celda_CampoAplicado normalises each serial and blanks any duplicate. After a confirmation,
' Aplicar rejects serials that already exist, then, inside one database transaction, writes a
' FolioTokens header and one EncopeMovimientos row with one EncopeMovimientosSeries row per
' serial, removes and re-adds stock, and totals the quantity on the header.
Imports DrataLor.Estructuras

Public Class frm_alCorregirSerieLotePedimento

    ''' <summary>
    ''' Re-entrancy guard for Celda_CampoAplicado: it is set while that handler writes back into the
    ''' grid, so if those writes raise CampoAplicado again, the nested call exits at once instead of
    ''' validating again.
    ''' </summary>
    Private bCampoAplicado As Boolean = False
    Private iProducto As Long
    Private iEmpresa As Long
    ''' <summary>
    ''' These three values are never changed in this class; they go to every celSerieLotePedimento
    ''' constructor in Aplicar and into the TipoFolio, ConsecutivoFolio and IndiceEntidadEtiqueta
    ''' fields of each movement row.
    ''' </summary>
    Private CB_TipoCosteo As Byte = 1
    Private CB_Moneda As Byte = 0
    Private CB_MinCostoActivo As Byte = 0

    ''' <summary>
    ''' Set to False when the form closes, so code holding a reference can tell the window is gone.
    ''' </summary>
    Public Abierto As Boolean = True

    ''' <summary>
    ''' Entry point that must run before the form is used: the ids are stored first because
    ''' CargarDatos queries by iProducto and Aplicar uses both iProducto and iEmpresa.
    ''' </summary>
    Public Sub Cargar(ByVal mEmpresa As Long, ByVal mIndiceProducto As Long)

        iProducto = mIndiceProducto
        iEmpresa = mEmpresa
        Call AppGlobals.Languages.CargarOpcionesVentana(Me, 1, Nombre, False, True, Nothing, True, Nothing)
        Call CargarVentana()
        Call CargarDatos()

    End Sub
    ''' <summary>
    ''' Key passed to every localized text lookup and to CargarOpcionesVentana, so it must match the
    ''' names under which this form's texts are stored.
    ''' </summary>
    Public ReadOnly Property Nombre() As String
        Get
            Return "frm_alCorregirSerieLotePedimento"
        End Get
    End Property
    ''' <summary>
    ''' Both toolbar buttons route to Boton_Click, which switches on the item name, so the names
    ''' given here must match the Select Case there.
    ''' </summary>
    Private Sub CargarVentana()

        Text = AppGlobals.Languages.MensajePantallaReferencia(Nombre, "Titulo", 1, String.Empty)
        Call AppGlobals.AddToolStripSeparator(tol_Botones, "tsb_Botones", String.Empty)
        Call AppGlobals.AddToolStripButton(String.Empty, tol_Botones, "tli_Aceptar", 6, "tli_Aceptar", String.Empty, 0, AddressOf Boton_Click, String.Empty, 1)
        Call AppGlobals.AddToolStripButton(String.Empty, tol_Botones, "tli_Cancelar", 7, "tli_Cancelar", String.Empty, 0, AddressOf Boton_Click, String.Empty, 1)
        With cap_Captura
            ' The grid is started only once, and columns are added only when none exist, so a
            ' second call does not duplicate them; Dibujar is off while the columns are built.
            If Not .Cargado Then
                Call .Iniciar(My.Application.Info, LicenseManager.LicenseEdition, AppGlobals.Variables.FuenteReporteNormal, AppGlobals.Variables.FuenteReporteTitulo, 26)
            End If

            If .TotalColumnas = 0 Then
                .Dibujar = False

                ' ColumnaVisible shows the unit's current serial and can never be edited; Serie,
                ' added next, is the editable column the user fills in.
                Call .AgregarColumna("ColumnaVisible", AppGlobals.Languages.MensajePantallaReferencia(Nombre, "cap_Captura", 2, String.Empty), 100, objCaptura.Captura.celTipoCampo.clCampoTexto, objCaptura.Captura.celEditable.clEditarNunca, 0, HorizontalAlignment.Left, objCaptura.Captura.celOpcional.clCampoObligatorio, 0)
                Call .AgregarColumna("Serie", AppGlobals.Languages.MensajePantallaReferencia(Nombre, "cap_Captura", 1, String.Empty), 300, objCaptura.Captura.celTipoCampo.clCampoTexto, objCaptura.Captura.celEditable.clEditarSiempre, 50, HorizontalAlignment.Left, objCaptura.Captura.celOpcional.clCampoObligatorio, 0)

                .Dibujar = True
            End If

        End With

    End Sub
    ''' <summary>
    ''' A VistaExistencias row with Columnas = 3 yields three lines, each keyed by the row's Indice,
    ''' showing its Serie and carrying its IndiceColumnaExistencia. A row with Columnas of 0 yields
    ''' none.
    ''' </summary>
    Private Sub CargarDatos()

        ' Redraw is suspended while lines are added and restored afterwards; Bloqueado is cleared
        ' so the lines can be edited.
        cap_Captura.Dibujar = False
        Using TbSeries As DataTable = AppGlobals.Connection.Consultar("SELECT * FROM VistaExistencias WHERE IndiceProducto=" & iProducto, True)

            For Each rwSeries As DataRow In TbSeries.Rows

                Dim Linea As objCaptura.Captura.capLinea

                For i As Integer = 1 To CInt(rwSeries.Item("Columnas"))
                    Linea = Me.cap_Captura.AgregarLinea(rwSeries.Item("Indice"), False, Nothing, False, 0)
                    Linea.Valor("ColumnaVisible") = CStr(rwSeries.Item("Serie"))
                    ' The existence column index kept here follows the line into Aplicar, where it
                    ' is written to the movement row and passed to QuitarExistencia and
                    ' AgregarExistencia.
                    Linea.Adicional("ColumnaVisible") = rwSeries.Item("IndiceColumnaExistencia")
                    ' Serie starts empty, and Aplicar skips lines whose Serie is still empty.
                    Linea.Valor("Serie") = String.Empty
                Next

            Next

        End Using

        cap_Captura.Dibujar = True
        cap_Captura.Bloqueado = False

    End Sub

    Private Sub frm_Closing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Me.Abierto = False
    End Sub

    ''' <summary>
    ''' Dispatches by the clicked item's Name; any other name does nothing.
    ''' </summary>
    Private Sub Boton_Click(ByVal sender As Object, ByVal e As System.EventArgs)

        Select Case DirectCast(sender, ToolStripItem).Name
            Case "tli_Aceptar" : Call Aplicar()
            Case "tli_Cancelar" : Call Me.Close()
        End Select

    End Sub

    ''' <summary>
    ''' Returns False if the user declines or a typed serial already exists in stock. Otherwise it
    ''' writes everything in one transaction and closes the form.
    ''' </summary>
    Private Function Aplicar() As Boolean

        ' Pushes the value of the cell still being edited into the grid, so a serial typed without
        ' leaving the cell is included in Lineas.
        Call cap_Captura.AplicarUltimoValor()

        AppGlobals.LastMsgBoxResult = MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Nombre, "MsgAfectaInventario", 1, String.Empty), MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Fenleza")
        If AppGlobals.LastMsgBoxResult = MsgBoxResult.No Then
            Return False
        End If

        Dim ColSeleccionadas As New Collection
        ' One server time is read once, so every date written by this call carries the same
        ' timestamp.
        Dim Fecha As DateTime = AppGlobals.Connection.HoraServidor

        ' Only lines with a non-empty Serie become entries, each with quantity 1; Index records
        ' the grid line so errors can reselect it and the loop below can find its Adicional value.
        For Each Linea As objCaptura.Captura.capLinea In cap_Captura.Lineas
            If CStr(Linea.Valor("Serie")).Length > 0 Then
                Dim SerieSel As New celSerieLotePedimento(CB_TipoCosteo, CB_Moneda, CB_MinCostoActivo)
                With SerieSel
                    .Cantidad = 1
                    .FechaCaducidad = Fecha
                    .FechaFabricacion = Fecha
                    .FechaPedimento = Fecha
                    .TipoCambio = 1
                    .Index = Linea.Index
                    .NumeroSerie = CStr(Linea.Valor("Serie"))
                    .NumeroIdentificador.Identificador = 0
                    .NumeroIdentificador.IndiceUbicacion = 0
                End With
                ColSeleccionadas.Add(SerieSel)
            End If
        Next

        Dim SerieLote As celSerieLotePedimento
        ' This check runs before the transaction, so a match writes nothing. It selects the first
        ' clashing line, shows the message and stops. NumeroLote and NumeroPedimento are not
        ' assigned above, so the query uses whatever the new object holds. Single quotes are
        ' doubled to keep each value inside its SQL literal.
        For Each SerieLote In ColSeleccionadas
            Using TbSerie As DataTable = AppGlobals.Connection.Consultar("SELECT * FROM VistaExistencias WHERE IndiceProducto=" & iProducto & " AND NumeroSerie = '" & Replace(SerieLote.NumeroSerie, "'", "''") & "' AND NumeroLote = '" & Replace(SerieLote.NumeroLote, "'", "''") & "' AND NumeroPedimento='" & Replace(SerieLote.NumeroPedimento, "'", "''") & "'", True)
                If TbSerie.Rows.Count > 0 Then
                    Dim r = TbSerie.Rows(0)
                    MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Nombre, "MsgAfectaInventario", 3, String.Empty), MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Fenleza")
                    cap_Captura.LineaSeleccionada = SerieLote.Index
                    Return False
                End If
            End Using
        Next

        ' From here on, any exception rolls the transaction back and is rethrown, so a header or
        ' movement row saved before the failure is not committed.
        AppGlobals.Connection.Ejecutar("BEGIN TRANSACTION", False)
        Try

        Dim CodigoEmpresaSalida As String = String.Empty
        Dim IndiceMoneda As Long
        ' Rows(0) requires a default currency for the company; if there is none, the exception
        ' triggers the rollback.
        Using TbMoneda As DataTable = AppGlobals.Connection.Consultar("SELECT Indice FROM Monedas WHERE IndiceEmpresa=" & iEmpresa & " AND Predeterminada=1", True)
            IndiceMoneda = CLng(TbMoneda.Rows(0).Item("Indice"))
        End Using

        Dim IndiceSerieFolio As Long
        ' The returned value plus one is stored as ConsecutivoFolio: a return of 41 gives 42.
        ' CodigoEmpresaSalida and IndiceSerieFolio are passed in here and then written to the
        ' header row.
        Dim TipoEntidadEmpresa As Long = AppGlobals.Connection.CodigoEntidad(dcTipoObjeto.toCorrecEntrada, iEmpresa, False, String.Empty, CodigoEmpresaSalida, IndiceSerieFolio, 0, 0) + 1

        Dim IndiceFolio As Long
        ' The new header row is added, given default values, filled and saved. Its Indice is read
        ' only after Guardar and becomes the key written into every movement and series row below.
        Using TbFolio As DataTable = AppGlobals.Connection.Consultar("SELECT * FROM FolioTokens", "FolioTokens", True, True)
            Dim RwFolio As DataRow = TbFolio.NewRow
            TbFolio.Rows.Add(RwFolio)

            AppGlobals.Connection.ValoresPredeterminados(TbFolio, RwFolio)
            RwFolio.Item("IndiceEmpresa") = iEmpresa
            RwFolio.Item("TipoEntidad") = dcTipoObjeto.toCorrecEntrada
            RwFolio.Item("CodigoFolio") = CodigoEmpresaSalida
            RwFolio.Item("ConsecutivoFolio") = TipoEntidadEmpresa
            RwFolio.Item("FechaFolio") = Fecha
            RwFolio.Item("Fecha") = Fecha.Date
            RwFolio.Item("Dia") = AppGlobals.FormatDateText(Fecha)
            RwFolio.Item("IndiceMoneda") = IndiceMoneda
            RwFolio.Item("TipoCambio") = 1
            RwFolio.Item("EstadoDocumento") = dcEstadoDocumento.eAutorizado
            RwFolio.Item("FechaAutorizacion") = Fecha.Date
            RwFolio.Item("FechaPedimento") = Fecha.Date
            RwFolio.Item("HoraCaptura") = Fecha
            RwFolio.Item("IndiceUsuario") = IndiceSerieFolio
            RwFolio.Item("IndiceMaquina") = LicenseManager.CurrentUser.ID
            RwFolio.Item("IndiceMonedaOperacion") = LicenseManager.CurrentUser.Nombre

            AppGlobals.Connection.Guardar("FolioTokens", True)
            IndiceFolio = CLng(RwFolio.Item("Indice"))
            RwFolio = Nothing
        End Using

        'Datos de decrementar del inventario.
        Dim BuscarCosto As Byte = 0
        ' The product row is read once, and every movement row shares these values; a missing
        ' product makes Rows(0) throw and roll back. BuscarCosto actually receives
        ' CantidadDecimales.
        Dim IndiceEntidadProducto As Long
        Dim IndiceEntidadAlmacen As Long
        Dim IndiceEntidadContenedores As Long
        Dim IndiceEntidadEtiqueta As String
        Dim CodigoEntidadAlmacen As String
        Dim CostoProducto As Decimal
        Dim CodigoProducto As String
        Dim MetodoCosteo As prMetodoCosteo
        Using TbProducto As DataTable = AppGlobals.Connection.Consultar("SELECT * FROM Productos WHERE Indice=" & iProducto, True)
            Dim RwProducto As DataRow = TbProducto.Rows(0)

            IndiceEntidadProducto = CLng(RwProducto.Item("IndiceEntidadProducto"))
            IndiceEntidadAlmacen = CLng(RwProducto.Item("IndiceEntidadAlmacen"))
            IndiceEntidadContenedores = CLng(RwProducto.Item("IndiceEntidadContenedores"))
            IndiceEntidadEtiqueta = CStr(RwProducto.Item("IndiceEntidadEtiqueta"))
            CodigoEntidadAlmacen = CStr(RwProducto.Item("CodigoEntidadAlmacen"))
            CostoProducto = CDec(RwProducto.Item("CostoProducto"))
            CodigoProducto = CStr(RwProducto.Item("CodigoProducto"))
            MetodoCosteo = CType(CByte(RwProducto.Item("MetodoCosteo")), prMetodoCosteo)
            BuscarCosto = CByte(RwProducto.Item("CantidadDecimales"))
        End Using

        Dim Serie As celSerieLotePedimento
        Dim TotalCantidad As Decimal = 0
        Dim RwMovimiento As DataRow
        Dim IndiceMovimientoEntrada As Collection

        ' Each selected serial gets its own movement row. The row is saved so it gets an Indice,
        ' its series row is written, stock is removed and the row is updated with the result.
        ' Stock is then added back with the same serial and the row is saved again.
        Using TbMovimiento As DataTable = AppGlobals.Connection.Consultar("SELECT * FROM EncopeMovimientos", "EncopeMovimientos", True, True)

            'INICIO:Descontando los movimientos de entrada del inventario.
            For Each Serie In ColSeleccionadas
                Dim Linea As objCaptura.Captura.capLinea = cap_Captura.Lineas(Serie.Index)

                'Se crea la coleccion de series a corregir.
                Dim ColSerieCorreccion As New Collection

                ' Each collection holds just this one serial, so the inner loop writes exactly one
                ' series row per movement.
                ColSerieCorreccion.Add(Serie)

                RwMovimiento = TbMovimiento.NewRow
                TbMovimiento.Rows.Add(RwMovimiento)

                AppGlobals.Connection.ValoresPredeterminados(TbMovimiento, RwMovimiento)
                RwMovimiento.Item("IndiceEmpresa") = IndiceFolio
                RwMovimiento.Item("IndiceAlmacen") = iProducto
                RwMovimiento.Item("IndiceAlmacenDestino") = iProducto
                RwMovimiento.Item("IndiceEntidadProducto") = IndiceEntidadProducto
                RwMovimiento.Item("IndiceEntidadAlmacen") = IndiceEntidadAlmacen
                RwMovimiento.Item("IndiceEntidadContenedores") = IndiceEntidadContenedores
                RwMovimiento.Item("TipoEntidad") = dcTipoObjeto.toProducto
                RwMovimiento.Item("CodigoEntidad") = 1
                RwMovimiento.Item("FechaOperacion") = IndiceEntidadEtiqueta
                RwMovimiento.Item("CodigoEntidadAlmacen") = CodigoEntidadAlmacen
                RwMovimiento.Item("IndiceProducto") = IndiceMoneda
                RwMovimiento.Item("IndiceEtiqueta") = 1
                RwMovimiento.Item("Comentario3") = Linea.Adicional("ColumnaVisible")
                RwMovimiento.Item("TipoFolio") = CB_TipoCosteo
                RwMovimiento.Item("ConsecutivoFolio") = CB_Moneda
                RwMovimiento.Item("IndiceEntidadEtiqueta") = CB_MinCostoActivo
                RwMovimiento.Item("CodigoEntidadEtiqueta") = 1
                RwMovimiento.Item("MetodoCosteo") = Linea.Adicional("ColumnaVisible")
                RwMovimiento.Item("PrimerFolio") = CostoProducto
                RwMovimiento.Item("ExistenciaCapturaCosteo") = Serie.Cantidad
                RwMovimiento.Item("PrimerCodigo") = CodigoProducto
                RwMovimiento.Item("CodigoCapturaCosteo") = BuscarCosto

                AppGlobals.Connection.Guardar("EncopeMovimientos", False)

                ' The Indice is read after Guardar assigned it; it links the series row and both
                ' stock calls to this movement.
                Dim MovimientoEntrada As Long = CLng(RwMovimiento.Item("Indice"))

                Using TbSeries As DataTable = AppGlobals.Connection.Consultar("SELECT * FROM EncopeMovimientosSeries", "EncopeMovimientosSeries", True, True)

                    For Each Serie2 As celSerieLotePedimento In ColSerieCorreccion
                        Dim RwSerie As DataRow = TbSeries.NewRow
                        TbSeries.Rows.Add(RwSerie)

                        AppGlobals.Connection.ValoresPredeterminados(TbSeries, RwSerie)
                        RwSerie.Item("IndiceEmpresa") = IndiceFolio
                        RwSerie.Item("IndiceMovimiento") = MovimientoEntrada
                        RwSerie.Item("NumeroSerie") = Serie2.NumeroSerie
                        RwSerie.Item("NumeroLote") = Serie2.NumeroLote
                        RwSerie.Item("FechaCaducidad") = Serie2.FechaCaducidad
                        RwSerie.Item("DiaCaducidad") = Serie2.FechaCaducidad.Date
                        RwSerie.Item("FechaFabricacion") = Serie2.FechaFabricacion
                        RwSerie.Item("DiaFabricacion") = Serie2.FechaFabricacion.Date
                        RwSerie.Item("NumeroPedimento") = Serie2.NumeroPedimento
                        RwSerie.Item("Aduana") = Serie2.Aduana
                        RwSerie.Item("FechaPedimento") = Serie2.FechaPedimento
                        RwSerie.Item("DiaPedimento") = Serie2.FechaPedimento.Date
                        RwSerie.Item("TipoCambio") = Serie2.TipoCambio
                        RwSerie.Item("NumeroAduana") = Serie2.NumeroAduana
                        RwSerie.Item("Cantidad") = Serie2.Cantidad
                        RwSerie.Item("IndiceMovimientoEntrada") = Serie2.IndiceMovimientoEntrada
                        RwSerie.Item("NumeroIdentificador") = Serie2.NumeroIdentificador.Identificador
                        RwSerie.Item("IndiceUbicacion") = Serie2.NumeroIdentificador.IndiceUbicacion

                        AppGlobals.Connection.Guardar("EncopeMovimientosSeries", False)

                        ' The new series key is stored on the same object that ColSerieCorreccion
                        ' later hands to AgregarExistencia.
                        Serie2.Indice = CLng(RwSerie.Item("Indice"))

                    Next

                    AppGlobals.Connection.Guardar("EncopeMovimientosSeries", True)

                End Using

                ' Quantity times CostoProducto: with quantity 1 and a cost of 12.50, _Costo is
                ' 12.50.
                Dim _Costo As Decimal = CDec(RwMovimiento.Item("ExistenciaCapturaCosteo")) * CDec(RwMovimiento.Item("PrimerFolio"))

                IndiceMovimientoEntrada = New Collection
                ' IndiceMovimientoEntrada starts as a new empty collection for each serial and is
                ' passed to QuitarExistencia. The returned decimal feeds the movement's totals and
                ' TotalCantidad.
                Dim ExistenciaNumericaNegativa As Decimal = AppGlobals.Connection.QuitarExistencia(IndiceFolio, 0, iProducto, Linea.Adicional("ColumnaVisible"), _Costo, MovimientoEntrada, MetodoCosteo, Decimal.Zero, 0, Fecha, dcTipoObjeto.toCorrecEntrada, New Collection, IndiceMovimientoEntrada, Nothing, iEmpresa, True, False, 0, False, 0, False, Decimal.Zero, True)

                RwMovimiento.Item("Existencia") = Decimal.Round(ExistenciaNumericaNegativa, 6)
                RwMovimiento.Item("Costo") = Decimal.Round(ExistenciaNumericaNegativa, 6)
                ' The result is multiplied by the serial's quantity and rounded to six places: a
                ' result of 12.5 with Cantidad 1 stores 12.5.
                RwMovimiento.Item("TotalCosto") = Decimal.Round(ExistenciaNumericaNegativa * Serie.Cantidad, 6)
                RwMovimiento.Item("CantidadMovimiento") = Decimal.Round(ExistenciaNumericaNegativa * Serie.Cantidad, 6)

                ' Summed over all serials and written to the header's Articulos and
                ' CantidadLlamado after the loop.
                TotalCantidad += ExistenciaNumericaNegativa

                ' If the collection has items after QuitarExistencia, the identifier in its first
                ' item replaces the serial's NumeroIdentificador before the stock is added back.
                If IndiceMovimientoEntrada.Count > 0 Then
                    CType(ColSerieCorreccion.Item(1), celSerieLotePedimento).NumeroIdentificador = CType(IndiceMovimientoEntrada.Item(1), celNumeroIdentificador)
                End If

                ' Stock is re-added with the collection holding the updated serial, the same
                ' quantity and cost, and the same movement and folio keys.
                AppGlobals.Connection.AgregarExistencia(IndiceFolio, 0, iProducto, Linea.Adicional("ColumnaVisible"), ExistenciaNumericaNegativa, _Costo, MovimientoEntrada, Fecha, dcTipoObjeto.toCorrecEntrada, ColSerieCorreccion, BuscarCosto, IndiceMovimientoEntrada, iEmpresa, False, False, True)

                ' This second save stores the Existencia, Costo and total fields set after
                ' QuitarExistencia.
                AppGlobals.Connection.Guardar("EncopeMovimientos", False)
                RwMovimiento = Nothing

                ColSerieCorreccion.Clear()

            Next

            ' Each movement is saved with False inside the loop, and this single save with True
            ' follows the loop. The header's totals are updated afterwards.
            AppGlobals.Connection.Guardar("EncopeMovimientos", True)
            'FIN:Descontando los movimientos de entrada del inventario.

            AppGlobals.Connection.Ejecutar("UPDATE FolioTokens SET Articulos = " & TotalCantidad & ",CantidadLlamado = " & TotalCantidad & " WHERE Indice=" & IndiceFolio, False)

        End Using

        ' Commit happens only after all rows and totals are written; the Close below runs only on
        ' success, because Throw leaves the method.
        AppGlobals.Connection.Ejecutar("COMMIT TRANSACTION", False)
        Catch
            AppGlobals.Connection.Ejecutar("ROLLBACK TRANSACTION", False)
            Throw
        End Try

        Call Me.Close()

    End Function

    ''' <summary>
    ''' Only changes to these four field names are handled. The value is rewritten in the same cell
    ''' the event reports, and validation runs on the selected line.
    ''' </summary>
    Private Sub Celda_CampoAplicado(ByVal CapturaActiva As objCaptura.Captura, ByVal Campo As String, ByVal IndiceColumna As Integer, ByVal Valor As Object) Handles cap_Captura.CampoAplicado

        Select Case Campo
            Case "Serie", "NumeroIdentificador", "NumeroParte", "Lote"
                If bCampoAplicado Then Exit Sub
                bCampoAplicado = True

                ' The typed value is kept only if no other line already holds the same serial.
                ' Otherwise the cell is cleared, so a repeated serial never reaches Aplicar.
                ' The stored serial is uppercased and trimmed, and the duplicate check
                ' compares these stored values.
                CapturaActiva.Valor(Campo, IndiceColumna) = AppGlobals.Functions.Formato(Valor, tvTipoCampo.clTextoNormal, 0, True, False).ToUpper.Trim
                ' Validation runs against the selected line, which is taken to be the line whose
                ' cell was just applied.
                If Not ValidarSerieRepetida(cap_Captura.LineaSeleccionada) Then
                    MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Nombre, "MsgAfectaInventario", 1, String.Empty), MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Fenleza")
                    CapturaActiva.Valor(Campo, IndiceColumna) = String.Empty
                End If
                bCampoAplicado = False
        End Select

    End Sub
    Private Function ValidarSerieRepetida(ByVal Indice As Integer) As Boolean

        Dim LineaActiva As objCaptura.Captura.capLinea = cap_Captura.Lineas(Indice)

        For Each Linea As objCaptura.Captura.capLinea In cap_Captura.Lineas
            ' Excluding the active line by Index keeps a line from matching itself.
            If Linea.Index <> LineaActiva.Index And _
               CStr(Linea.Valor("Serie")).Length > 0 Then
                If CStr(Linea.Valor("Serie")) = CStr(LineaActiva.Valor("Serie")) Then
                    Return False
                End If
            End If
        Next

        Return True

    End Function

    ''' <summary>
    ''' Every removal request is accepted, and a removed line is no longer in Lineas, so Aplicar
    ''' never sees it.
    ''' </summary>
    Private Sub Linea_QuitarLinea(ByVal CapturaActiva As objCaptura.Captura, ByVal Numero As Integer, ByRef EliminarLinea As Boolean, ByRef BorrarLineaVacia As Boolean, ByRef Cancelar As Object) Handles cap_Captura.QuitarLinea
        EliminarLinea = True
    End Sub

End Class
