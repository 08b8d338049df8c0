' Keeps database bookkeeping for the connection class: per-company last movement identifiers,
' product identification rows, charge and payment records with their monthly cost periods, agenda
' entries, and stock and reserved quantities. Most public methods are thin wrappers over private
' workers that build SQL text by concatenation and run it through ExecuteCommand, FillDataTable or
' QueryNamed, saving rows through Guardar or ResolveSave. Agenda entries depend on the shared
' ProcesoTransaccion flag. Outside a transaction each entry is saved at once; inside one it is
' buffered in _openTables and written only when ReleaseTableCache runs without cancelling.
' ClearTableCache must create _openTables before the buffered path is used, and BorrarAgenda drops
' a buffered entry so that it is not written back.
Partial Public Class clsConexion
    Implements IDisposable

    ''' <summary>
    ''' Returns the stored last movement identifier for the company, or 0 when the company had no
    ''' row yet.
    ''' </summary>
    Public Function ObtenerUltimoIdentificador(ByVal Empresa As Long) As Integer
        ObtenerUltimoIdentificador = -1
        ObtenerUltimoIdentificador = ReadLastIdentifier(Empresa)
    End Function

    ''' <summary>
    ''' Reads the first tblnumerosserieempresa row for the company. When none exists, it inserts a
    ''' row holding only IndiceEmpresa and returns 0, so the row is in place for a later
    ''' GuardarUltimoIdentificador. Otherwise the column value is converted implicitly to Integer.
    ''' </summary>
    Private Function ReadLastIdentifier(ByVal mEmpresa As Long) As Integer
        Using TblNumerosSerie As DataTable = FillDataTable("SELECT * FROM tblnumerosserieempresa WHERE IndiceEmpresa=" & CStr(mEmpresa), True)
            If TblNumerosSerie.Rows.Count = 0 Then
                ExecuteCommand("INSERT INTO tblnumerosserieempresa(IndiceEmpresa) VALUES (" & CStr(mEmpresa) & ");", False)
                Return 0
            Else
                Return TblNumerosSerie.Rows(0)("UltimoIdentificadorMovimiento")
            End If
        End Using
    End Function

    ''' <summary>
    ''' This only updates an existing row, and an UPDATE that matches no row changes nothing.
    ''' ObtenerUltimoIdentificador should therefore have run for the company first to create the
    ''' row.
    ''' </summary>
    Public Sub GuardarUltimoIdentificador(ByVal Empresa As Long, ByVal Valor As Long)
        UpdateLastIdentifier(Empresa, Valor)
    End Sub

    Private Sub UpdateLastIdentifier(ByVal mEmpresa As Long, ByVal mValor As Long)
        ExecuteCommand("UPDATE tblnumerosserieempresa SET UltimoIdentificadorMovimiento=" & mValor & " WHERE IndiceEmpresa=" & mEmpresa & ";", False)
    End Sub

#Region "Identificadores de productos"

    Public Function FragmentoIdentificador(ByVal Empresa As Long, ByVal IndiceProducto As Long, ByVal NumeroIdentificador As Estructuras.celNumeroIdentificador, ByVal IndiceMovimiento As Long, ByVal IndicePartida As Long, ByVal EnExistencia As Byte, ByVal EnExistenciaFisica As Byte) As String
        Return BuildIdentifierString(Empresa, IndiceProducto, NumeroIdentificador, IndiceMovimiento, IndicePartida, EnExistencia, EnExistenciaFisica)
    End Function

    ''' <summary>
    ''' Fields are joined with semicolons inside parentheses in this order: product, identifier,
    ''' movement, EnExistencia, IndicePartida, company, location, EnExistenciaFisica. EnExistencia
    ''' comes before IndicePartida, unlike the parameter order. Example: company 5, product 10,
    ''' identifier 42 at location 3, movement 100, IndicePartida 7 and flags 2 and 1 give
    ''' "(10;42;100;2;7;5;3;1)".
    ''' </summary>
    Private Function BuildIdentifierString(ByVal mEmpresa As Long, ByVal mIndiceProducto As Long, ByVal mNumeroIdentificador As Estructuras.celNumeroIdentificador, ByVal mIndiceMovimientoInventario As Long, ByVal mIndicePartida As Long, ByVal mEnExistencia As Byte, ByVal mEnExistenciaFisica As Byte) As String
        Return "(" & CStr(mIndiceProducto) & ";" & CStr(mNumeroIdentificador.Identificador) & ";" & CStr(mIndiceMovimientoInventario) & ";" & CStr(mEnExistencia) & ";" & CStr(mIndicePartida) & ";" & CStr(mEmpresa) & ";" & CStr(mNumeroIdentificador.IndiceUbicacion) & ";" & CStr(mEnExistenciaFisica) & ")"
    End Function

    ''' <summary>
    ''' Turns one or more fragments into the VALUES list of a single INSERT; an empty string skips
    ''' the insert entirely.
    ''' </summary>
    Public Sub GuardarIdentificador(ByVal CadenaIdentificador As String)
        If CadenaIdentificador.Length Then
            ' Each "),(" becomes "|" and each remaining ")" becomes "|)". A single fragment
            ' "(10;42;100;2;7;5;3;1)" becomes "(10;42;100;2;7;5;3;1|)", and "(a),(b)" becomes
            ' "(a|b|)". Fragments concatenated without commas, as LoadIdentifierFragments builds
            ' them, each keep their own "|)" ending.
            CadenaIdentificador = CadenaIdentificador.Replace("),(", "|").Replace(")", "|)")
            ExecuteCommand("INSERT INTO tblidentificacionproducto(IdentificacionProducto) VALUES" & CadenaIdentificador, False)
        End If
    End Sub

    ''' <summary>
    ''' Does nothing when TomarEnCuenta is True. Otherwise it takes up to mCantidad identifier rows
    ''' of the product from tblicu and marks them out of stock, then saves that change and writes
    ''' their fragments. Each identifier is also added to ListaIdentificadores, which must already
    ''' be a Collection.
    ''' </summary>
    Private Sub LoadIdentifierFragments(ByVal mIndiceProducto As Long, ByVal mCantidad As Integer, ByVal mEsPrecio As Byte, ByVal mIndiceMovimiento As Long, ByVal mIndicePartida As Long, ByRef ListaIdentificadores As Collection, ByVal mIndicesUbicaciones() As Long, ByVal TomarEnCuenta As Boolean)
        If Not TomarEnCuenta Then
            Dim dr As DataRow
            Dim bEnvio As String = String.Empty
            ' mEsPrecio 1 keeps only rows with a positive unit cost and 2 keeps only rows with a
            ' positive unit price. Any other value adds no price filter.
            Select Case mEsPrecio
                Case 1
                    'Es de compra
                    bEnvio = " AND tblicu.CostoUnitario>0 "
                Case 2
                    'Es de venta
                    bEnvio = " AND tblicu.PrecioUnitario>0 "
            End Select
            Dim ObtenerIdentificadores As String = String.Empty
            ' Callers may pass no location indices (Nothing); the warehouse is then not filtered.
            Using TblIdentificadores As DataTable = QueryNamed("SELECT tblicu.* FROM tblicu WHERE IndiceProducto=" & CStr(mIndiceProducto) & If(mIndicesUbicaciones Is Nothing OrElse mIndicesUbicaciones.Length = 0, String.Empty, " AND tblicu.IndiceAlmacen IN (" & String.Join(",", Array.ConvertAll(mIndicesUbicaciones, Function(x As Long) CStr(x))) & ")") & bEnvio, "tblicu", True, False)
                Dim intCont As Integer = 0
                With TblIdentificadores
                    For Each dr In .Rows
                        ' The counter rises before the check, so exactly the first mCantidad rows
                        ' are handled. With mCantidad 2, the third row gives 3 > 2 and ends the
                        ' loop; mCantidad 0 or less handles none.
                        intCont += 1
                        If intCont > mCantidad Then Exit For
                        ' Both flags are cleared on the tblicu row, while the fragment built below
                        ' carries EnExistencia 2 and EnExistenciaFisica 1 for the movement record.
                        dr("EnExistencia") = 0
                        dr("EnExistenciaFisica") = 0
                        Dim mNumeroIdentificador As New Estructuras.celNumeroIdentificador(dr("Identificador"), dr("IndiceUbicacion"))
                        ObtenerIdentificadores &= BuildIdentifierString(dr("IndiceEmpresa"), dr("IndiceProducto"), mNumeroIdentificador, mIndiceMovimiento, mIndicePartida, 2, 1)
                        ListaIdentificadores.Add(mNumeroIdentificador)
                    Next dr
                End With
                ' Saves the cleared flags first; the identification rows are inserted only after
                ' the table is released.
                ResolveSave("tblicu", True)
            End Using
            GuardarIdentificador(ObtenerIdentificadores)
        End If
    End Sub

#End Region

#Region "Acumula Cargos y Pagos"

    ''' <summary>
    ''' Records the amount as a charge (TipoAplicacion 1), which RegisterApplication adds to
    ''' CosteadoTotal.
    ''' </summary>
    Public Sub AgregarCargo(ByVal IndiceDocumentoAplicado As Long, ByVal IndiceEntidadAplicar As Long, ByVal TipoObjetoAplicar As Estructuras.dcTipoObjeto, ByVal Total As Decimal, ByVal FechaAplicacion As Date, ByVal TipoDocumentoAplicado As Estructuras.dcTipoObjeto, ByVal FechaProgramado As Date, ByVal Empresa As Long, ByVal ProcesosAuto As Boolean)
        RegisterApplication(IndiceDocumentoAplicado, IndiceEntidadAplicar, TipoObjetoAplicar, Total, FechaAplicacion, 1, TipoDocumentoAplicado, FechaProgramado, Empresa, ProcesosAuto)
    End Sub

    ''' <summary>
    ''' Records the amount as a payment (TipoAplicacion 2), which RegisterApplication subtracts from
    ''' CosteadoTotal and may pass on to a linked workflow.
    ''' </summary>
    Public Sub AgregarPago(ByVal IndiceDocumentoAplicado As Long, ByVal IndiceEntidadAplicar As Long, ByVal TipoObjetoAplicar As Estructuras.dcTipoObjeto, ByVal Total As Decimal, ByVal FechaAplicacion As Date, ByVal TipoDocumentoAplicado As Estructuras.dcTipoObjeto, ByVal FechaProgramado As Date, ByVal Empresa As Long, ByVal ProcesosAuto As Boolean)
        RegisterApplication(IndiceDocumentoAplicado, IndiceEntidadAplicar, TipoObjetoAplicar, Total, FechaAplicacion, 2, TipoDocumentoAplicado, FechaProgramado, Empresa, ProcesosAuto)
    End Sub

    ''' <summary>
    ''' Finds or creates the tblcostosperiodo row for the month of mFechaMovimiento and returns its
    ''' key through IndicePeriodo. The entity index goes into the IndiceEmpresa column and the
    ''' company into SerieFactura. The lookup and the insert both use this layout, so they stay
    ''' matched.
    ''' </summary>
    Private Sub EnsureMonthlyRecord(ByRef IndicePeriodo As Long, ByVal mIndiceProducto As Long, ByVal mTipoCosto As Estructuras.dcTipoObjeto, ByVal mFechaMovimiento As Date, ByVal mIndiceEmpresa As Long)
        ' The period is keyed by the month's last day, so a date on the 10th of a 30-day month
        ' gives the 30th. DaysInMonth accounts for February in leap years.
        Dim FechaHasta As Date = DateSerial(mFechaMovimiento.Year, mFechaMovimiento.Month, DateTime.DaysInMonth(mFechaMovimiento.Year, mFechaMovimiento.Month))
        Using TblCostos As DataTable = FillDataTable("SELECT * FROM tblcostosperiodo WHERE IndiceEmpresa=" & _
                                            CStr(mIndiceProducto) & " AND IndiceTipoCosto=" & _
                                            CStr(CInt(mTipoCosto)) & " AND Periodo='" & AppUtilities.FormatDate(FechaHasta, True) & "' AND SerieFactura=" & _
                                            CStr(mIndiceEmpresa), True)
            If TblCostos.Rows.Count > 0 Then
                IndicePeriodo = TblCostos.Rows(0).Item("IndicePeriodo")
            Else
                ' LIMIT 0 brings back no rows, only the table layout that NewRow needs.
                Using TblPeriodo As DataTable = QueryNamed("SELECT * FROM tblcostosperiodo LIMIT 0", "tblcostosperiodo", True, False)
                    Dim FilaPeriodo As DataRow = TblPeriodo.NewRow
                    With FilaPeriodo
                        .Item("IndiceEmpresa") = mIndiceProducto
                        .Item("IndiceTipoCosto") = mTipoCosto
                        .Item("Periodo") = FechaHasta
                        .Item("CostoTotal") = 0D
                        .Item("SerieFactura") = mIndiceEmpresa
                        TblPeriodo.Rows.Add(FilaPeriodo)
                        Guardar("tblcostosperiodo", True)
                        ' The key is read from the row after Guardar, so it is whatever value the
                        ' save left in IndicePeriodo.
                        IndicePeriodo = .Item("IndicePeriodo")
                    End With
                End Using
            End If
        End Using
    End Sub

    ''' <summary>
    ''' Writes one tblcargos row for a charge (mAgregarComo 1) or a payment (2) and adjusts the
    ''' running cost total. For manual payments against invoices, client or supplier charge
    ''' documents, or purchases, it also notifies the linked workflow.
    ''' </summary>
    Private Sub RegisterApplication(ByVal mIndiceDocumentoAplicado As Long, ByVal mIndiceEntidadAplicar As Long, ByVal mTipoObjetoAplicar As Estructuras.dcTipoObjeto, ByVal mTotal As Decimal, ByVal mFechaAplicacion As Date, ByVal mAgregarComo As Byte, ByVal mTipoDocumentoAplicado As Estructuras.dcTipoObjeto, ByVal mFechaProgramado As Date, ByVal mEmpresa As Long, ByVal cargosAuto As Boolean)
        Dim IndiceCostoMensual As Long
        ' The monthly period is chosen by the scheduled date. FechaMes and FechaAnio below come
        ' from the application date instead.
        EnsureMonthlyRecord(IndiceCostoMensual, mIndiceEntidadAplicar, mTipoObjetoAplicar, mFechaProgramado, mEmpresa)
        Dim TipoDocumento As String = String.Empty

        ' This only changes the WHERE text of a LIMIT 0 query. No rows come back either way, and
        ' the new row gets the same tblcargos layout.
        Select Case mTipoObjetoAplicar
            Case Estructuras.dcTipoObjeto.Cliente, Estructuras.dcTipoObjeto.Proveedor, Estructuras.dcTipoObjeto.Almacen
                TipoDocumento = " = 1 "
            Case Else
                TipoDocumento = " IS NULL "
        End Select

        Using TblCargos As DataTable = QueryNamed("SELECT * FROM tblcargos where IndiceTipoAplicar" & TipoDocumento & " LIMIT 0", "tblcargos", False, False)
            Dim Fila As DataRow = TblCargos.NewRow
            With Fila
                .Item("IndiceDocumento") = mIndiceDocumentoAplicado
                .Item("IndiceEntidadAplicar") = mIndiceEntidadAplicar
                .Item("TipoObjetoAplicar") = mTipoObjetoAplicar
                ' Importe is rounded to 6 decimals; the CosteadoTotal update below uses the
                ' unrounded total.
                .Item("Importe") = Decimal.Round(mTotal, 6)
                .Item("TipoAplicacion") = mAgregarComo
                .Item("IndicePeriodo") = IndiceCostoMensual
                .Item("Fecha") = mFechaAplicacion
                .Item("TipoDocumento") = mTipoDocumentoAplicado
                .Item("FechaMes") = mFechaAplicacion.Month
                .Item("FechaAnio") = mFechaAplicacion.Year
                .Item("FechaProgramado") = mFechaProgramado.Date
                .Item("FechaProgramadoMes") = mFechaProgramado.Month
                .Item("FechaProgramadoAnio") = mFechaProgramado.Year
                .Item("IndiceEmpresa") = mEmpresa
            End With
            TblCargos.Rows.Add(Fila)
            Guardar("tblcargos", True)
        End Using
        ' A charge (1) adds its total to the current value of CosteadoTotal. A payment
        ' (2) subtracts its total from the current value.
        If mAgregarComo = 1 Then
            ' The tblcosto row that is adjusted is the one whose RIndiceMovimiento equals the
            ' period key returned by EnsureMonthlyRecord.
            ExecuteCommand("UPDATE tblcosto SET CosteadoTotal=CosteadoTotal+" & CStr(mTotal) & " WHERE RIndiceMovimiento=" & CStr(IndiceCostoMensual) & ";", False)
        Else
            ExecuteCommand("UPDATE tblcosto SET CosteadoTotal=CosteadoTotal-" & CStr(mTotal) & " WHERE RIndiceMovimiento=" & CStr(IndiceCostoMensual) & ";", False)
        End If

        ' Runs only for payments made outside automatic processing, and only for the four listed
        ' document types. Charges and other targets skip the workflow step.
        If Not cargosAuto AndAlso (mAgregarComo = 2 And (mTipoObjetoAplicar = Estructuras.dcTipoObjeto.Factura Or mTipoObjetoAplicar = Estructuras.dcTipoObjeto.DocumentoCargoCliente Or mTipoObjetoAplicar = Estructuras.dcTipoObjeto.Compra Or mTipoObjetoAplicar = Estructuras.dcTipoObjeto.DocumentoCargoProveedor)) Then
            ' The applied entity index is looked up as an inventory movement with the same
            ' document type. If no such movement exists, nothing further happens.
            Using TblMovimientos As DataTable = FillDataTable("SELECT * FROM tblmovimientosinventario where IndiceMovimiento=" & CStr(mIndiceEntidadAplicar) & " AND IndiceTipoDocumento=" & CStr(mTipoObjetoAplicar), True)
                If TblMovimientos.Rows.Count > 0 Then

                    Dim MovimientoLigado As New clsLineaFlujoTrabajo(TblMovimientos.Rows(0)("IndiceCaracteristicaFlujo"), mIndiceEntidadAplicar, mTipoObjetoAplicar, Me)
                    If Not MovimientoLigado.SinProceso Then
                        'Se encuentra trabajando. Se agrega a las tareas sincronizadas.
                        MovimientoLigado.GenerarActividadDocumentoEnlazado(mIndiceDocumentoAplicado, Estructuras.acTipoActividad.DocumentoAbono)

                        ' Earlier steps are deactivated at the Autorizado state only when the
                        ' movement is flagged as automatic and the document is not a Factura.
                        If CType(TblMovimientos.Rows(0)("DProcesoAutomatico"), Byte) = 1 And mTipoObjetoAplicar <> Estructuras.dcTipoObjeto.Factura Then
                            MovimientoLigado.DesactivarProcesosAnteriores(Estructuras.flEstadoPaso.Autorizado)
                        End If

                    End If
                    ' Disposed whether or not the workflow was active, because one is created for
                    ' every matching movement.
                    MovimientoLigado.Dispose()
                    MovimientoLigado = Nothing
                End If
            End Using
        End If

    End Sub

#End Region

#Region "Programar Agenda"

    Public Sub ProgramarAgenda(ByVal mEmpresa As Long, ByVal mIndiceObjetoPendiente As Long, ByVal mTipoObjetoPendiente As Estructuras.dcTipoObjeto, ByVal mFechaProgramacion As Date, ByVal mUsuariosProgramados As String, ByVal mEtiquetaAgenda As String, ByVal mTipoPendiente As Byte, ByVal mTipoDocumentoModelo As Estructuras.dcTipoObjeto, ByVal mTipoObjetoMostrar As Estructuras.dcTipoObjeto, ByVal mIndiceCliente As Long)
        UpsertAgendaEntry(mEmpresa, mIndiceObjetoPendiente, mTipoObjetoPendiente, mFechaProgramacion, mUsuariosProgramados, mEtiquetaAgenda, mTipoPendiente, mTipoDocumentoModelo, mTipoObjetoMostrar, mIndiceCliente)
    End Sub

    ''' <summary>
    ''' Creates or updates the single tblpendientes row for an object and type. Outside a
    ''' transaction the row is saved at once. Inside one, the table stays in the cache and is saved
    ''' later by ReleaseTableCache.
    ''' </summary>
    Private Sub UpsertAgendaEntry(ByVal mEmpresa As Long, ByVal mIndiceObjetoPendiente As Long, ByVal mTipoObjetoPendiente As Estructuras.dcTipoObjeto, ByVal mFechaProgramacion As Date, ByVal mUsuariosProgramados As String, ByVal mEtiquetaAgenda As String, ByVal mTipoPendiente As Byte, ByVal mTipoDocumentoModelo As Estructuras.dcTipoObjeto, ByVal mTipoObjetoMostrar As Estructuras.dcTipoObjeto, ByVal mIndiceCliente As Long)

        If Not ProcesoTransaccion Then
            Using TP As DataTable = QueryNamed("SELECT * FROM tblpendientes WHERE IndiceObjetoPendiente=" & CStr(mIndiceObjetoPendiente) & " AND TipoObjetoPendiente=" & CStr(mTipoObjetoPendiente), "tblpendientes", False, False)
                Dim Fila As DataRow = Nothing
                ' Fields set only on creation are kept on later updates: DIndiceCliente (which
                ' receives mEmpresa), TipoPendiente, the zeroed flags and FechaAlta. The
                ' scheduling fields below are overwritten on every call.
                If TP.Rows.Count = 0 Then
                    Fila = TP.NewRow
                    With Fila
                        TP.Rows.Add(Fila)
                        .Item("IndiceObjetoPendiente") = mIndiceObjetoPendiente
                        .Item("TipoObjetoPendiente") = mTipoObjetoPendiente
                        .Item("DIndiceCliente") = mEmpresa
                        .Item("TipoPendiente") = mTipoPendiente
                        .Item("Atendido") = 0
                        .Item("DPresenciaPC") = 0
                        .Item("FechaAlta") = Now
                        .Item("DProgramadoAutomatico") = 0
                    End With
                Else
                    Fila = TP.Rows(0)
                End If
                With Fila
                    .Item("FechaProgramacion") = mFechaProgramacion
                    .Item("FechaProgramacionDate") = mFechaProgramacion.Date
                    .Item("FechaProgramacionTime") = AppUtilities.FormatShortDate(mFechaProgramacion)
                    .Item("NombreUsuariosProgramados") = mUsuariosProgramados
                    .Item("EtiquetaAgenda") = mEtiquetaAgenda
                    .Item("TipoDocumentoModelo") = mTipoDocumentoModelo
                    .Item("TipoObjetoMostrar") = mTipoObjetoMostrar
                    .Item("IndiceCliente") = mIndiceCliente
                End With
                ResolveSave("tblpendientes", True)
                Fila = Nothing
            End Using
        Else
            Dim Bufer As DataTable = Nothing
            ' The cache key is the object index and type joined by "^". Repeated calls for the
            ' same object within one transaction therefore reuse one buffered table and one row.
            ' This path needs _openTables to exist, which ClearTableCache provides.
            If Not _openTables.Contains(CStr(mIndiceObjetoPendiente) & "^" & CStr(mTipoObjetoPendiente)) Then
                ' Each new buffer gets a distinct query name, "^IPE" plus the counter: ^IPE0, then
                ' ^IPE1. The set registered under that name in _queryCollection is what gets
                ' cached.
                Bufer = QueryNamed("SELECT * FROM tblpendientes WHERE IndiceObjetoPendiente=" & CStr(mIndiceObjetoPendiente) & " AND TipoObjetoPendiente=" & CStr(mTipoObjetoPendiente), "^IPE" & CStr(_retryCount), False, False)
                _openTables.Add(_queryCollection("^IPE" & CStr(_retryCount)), CStr(mIndiceObjetoPendiente) & "^" & CStr(mTipoObjetoPendiente))
                _retryCount = _retryCount + 1
            Else
                Bufer = CType(_openTables.Item(CStr(mIndiceObjetoPendiente) & "^" & CStr(mTipoObjetoPendiente)), CachedTableSet).Data.Tables(0)
            End If

            Dim Fila As DataRow = Nothing
            If Bufer.Rows.Count = 0 Then
                Fila = Bufer.NewRow
                Bufer.Rows.Add(Fila)
                Fila.Item("IndiceObjetoPendiente") = mIndiceObjetoPendiente
                Fila.Item("TipoObjetoPendiente") = mTipoObjetoPendiente
                Fila.Item("DIndiceCliente") = mEmpresa
                Fila.Item("TipoPendiente") = mTipoPendiente
                Fila.Item("Atendido") = 0
                Fila.Item("DPresenciaPC") = 0
                Fila.Item("FechaAlta") = Now
                Fila.Item("DProgramadoAutomatico") = 0
            Else
                Fila = Bufer.Rows(0)
            End If
            ' Nothing is saved here; the change stays in the cached table until ReleaseTableCache
            ' runs with Cancelar False.
            With Fila
                .Item("FechaProgramacion") = mFechaProgramacion
                .Item("FechaProgramacionDate") = mFechaProgramacion.Date
                .Item("FechaProgramacionTime") = AppUtilities.FormatShortDate(mFechaProgramacion)
                .Item("NombreUsuariosProgramados") = mUsuariosProgramados
                .Item("EtiquetaAgenda") = mEtiquetaAgenda
                .Item("TipoDocumentoModelo") = mTipoDocumentoModelo
                .Item("TipoObjetoMostrar") = mTipoObjetoMostrar
                .Item("IndiceCliente") = mIndiceCliente
            End With
            Fila = Nothing
        End If

    End Sub

    ''' <summary>
    ''' Starts a fresh cache. It resets the name counter, removes each cached query from
    ''' _queryCollection and disposes it, then leaves an empty Collection so the buffered agenda
    ''' path can run.
    ''' </summary>
    Private Sub ClearTableCache()
        _retryCount = 0
        If _openTables Is Nothing = False Then
            For Each clase As CachedTableSet In _openTables
                _queryCollection.Remove(clase.Description)
                clase.Dispose()
            Next clase
            _openTables.Clear()
        End If
        _openTables = New Collection
    End Sub

    ''' <summary>
    ''' Ends the cache. Unless cancelling, each cached table is saved under its Description. The
    ''' cache is then emptied and set to Nothing, so ClearTableCache is needed before buffering
    ''' again.
    ''' </summary>
    Private Sub ReleaseTableCache(ByVal Cancelar As Boolean)
        If Not Cancelar Then
            If _openTables Is Nothing = False Then
                For Each tabla As CachedTableSet In _openTables
                    ResolveSave(tabla.Description, True)
                Next tabla
            End If
        End If
        If _openTables Is Nothing = False Then _openTables.Clear()
        _openTables = Nothing
    End Sub

    Public Sub BorrarAgenda(ByVal mIndiceObjetoPendiente As Long, ByVal mTipoObjetoPendiente As Estructuras.dcTipoObjeto)
        RemoveAgendaEntry(mIndiceObjetoPendiente, mTipoObjetoPendiente)
    End Sub

    ''' <summary>
    ''' Drops any buffered entry for the object first, so a later ReleaseTableCache cannot write it
    ''' back. It then deletes the row from the database directly.
    ''' </summary>
    Private Sub RemoveAgendaEntry(ByVal mIndiceObjetoPendiente As Long, ByVal mTipoObjetoPendiente As Estructuras.dcTipoObjeto)
        If _openTables Is Nothing = False Then
            If _openTables.Contains(CStr(mIndiceObjetoPendiente) & "^" & CStr(mTipoObjetoPendiente)) Then
                _queryCollection.Remove(CType(_openTables.Item(CStr(mIndiceObjetoPendiente) & "^" & CStr(mTipoObjetoPendiente)), CachedTableSet).Description)
                _openTables.Remove(CStr(mIndiceObjetoPendiente) & "^" & CStr(mTipoObjetoPendiente))
            End If
        End If
        ExecuteCommand("DELETE FROM tblpendientes WHERE IndiceObjetoPendiente=" & CStr(mIndiceObjetoPendiente) & " AND TipoObjetoPendiente=" & CStr(mTipoObjetoPendiente) & ";", False)

    End Sub

#End Region

#Region "Existencia"

    ''' <summary>
    ''' Gives the same result as intVerificarExistencia.
    ''' </summary>
    Public Function VerificarExistencia(ByVal mIndiceProducto As Long, ByVal mIndiceAlmacen As Long) As Decimal
        VerificarExistencia = intVerificarExistencia(mIndiceProducto, mIndiceAlmacen)
    End Function

    ''' <summary>
    ''' Returns Existencia from the first matching row; a missing row or a null value both give 0.
    ''' </summary>
    Public Function intVerificarExistencia(ByVal mIndiceProducto As Long, ByVal mIndiceAlmacen As Long) As Decimal
        Using TblExiste As DataTable = FillDataTable("SELECT * FROM tblexistenciaproducto WHERE IndiceProducto=" & CStr(mIndiceProducto) & " AND IndiceAlmacen=" & CStr(mIndiceAlmacen), True)
            If TblExiste.Rows.Count > 0 Then
                Dim Fila As DataRow = TblExiste.Rows(0)
                If Fila("Existencia") Is System.DBNull.Value Then
                    Return 0
                Else
                    Return Fila("Existencia")
                End If
            Else
                Return 0
            End If
        End Using
    End Function

    ''' <summary>
    ''' Gives the same result as intVerificarApartados.
    ''' </summary>
    Public Function VerificarApartados(ByVal mIndiceProducto As Long, ByVal mIndiceAlmacen As Long) As Decimal
        VerificarApartados = intVerificarApartados(mIndiceProducto, mIndiceAlmacen)
    End Function

    ''' <summary>
    ''' Returns CantidadApartada from the first matching row; a missing row or a null value both
    ''' give 0.
    ''' </summary>
    Public Function intVerificarApartados(ByVal mIndiceProducto As Long, ByVal mIndiceAlmacen As Long) As Decimal
        Using TblApartado As DataTable = FillDataTable("SELECT * FROM tblapartadoproducto WHERE IndiceProducto=" & CStr(mIndiceProducto) & " AND IndiceAlmacen=" & CStr(mIndiceAlmacen), True)
            If TblApartado.Rows.Count > 0 Then
                Dim Fila As DataRow = TblApartado.Rows(0)
                If Fila("CantidadApartada") Is System.DBNull.Value Then
                    Return 0
                Else
                    Return Fila("CantidadApartada")
                End If
            Else
                Return 0
            End If
        End Using
    End Function

#End Region

End Class
