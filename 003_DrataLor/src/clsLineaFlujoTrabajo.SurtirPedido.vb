' Reserves stock for an order's lines against incoming inventory entries and records workflow
' activities such as printing, postponing and linked documents, all through the shared connection
' held in intConexion. SurtirPedido walks the model document's lines, reserves each line once,
' then matches available entry movements to it in an order chosen per line before reserving them.
' The activity methods share one sequence: reset the step state, save the step, conclude it with
' ConcluirPaso, then add a detail row tied to IndiceProcesoLineaFlujoTrabajo. Printer lookups and
' print tasks read the _printers collection, which CrearTareaImpresion refills before scheduling.
Imports DrataLor.Estructuras
Partial Public Class clsLineaFlujoTrabajo
    Implements System.IDisposable

    ''' <summary>
    ''' Strips the combined share of every tax from a tax-inclusive amount. Each tax's factor is its
    ''' percentage over (100 + sum of percentages), so for Importe 116 and one tax of 16, Total is
    ''' 116, the factor is 16/116 and the result is 116 - 16 = 100. An empty collection leaves Total
    ''' at 100 and returns Importe unchanged.
    ''' </summary>
    Friend Function ComputeNetAmount(ByVal Importe As Decimal, ByVal Impuestos As Collection) As Decimal
        ' Factores is indexed by celImpuesto.Numero, so each Numero must lie from 0 to 2 or the
        ' assignment throws.
        Dim Factores(2) As Decimal, Total As Decimal, Resultado As Decimal
        Total = 100 : Resultado = 0
        For Each Impuesto As celImpuesto In Impuestos
            Total += Impuesto.Porcentaje
        Next
        ' Total must be complete before this pass, since every factor divides by it; two taxes
        ' sharing a Numero keep the later factor, which is then subtracted once per tax.
        For Each Impuesto As celImpuesto In Impuestos
            Factores(Impuesto.Numero) = (100 / Total) * Impuesto.Porcentaje / 100
        Next

        Resultado = Importe
        For Each Impuesto As celImpuesto In Impuestos
            Resultado -= Factores(Impuesto.Numero) * Importe
        Next

        Return Resultado
    End Function
    ''' <summary>
    ''' Appends one excess-monthly-rent event row and saves it; returns True on every path that
    ''' completes, including the early exit.
    ''' </summary>
    Private Function RecordExcessRentEvent(ByVal mFecha As Date, ByVal mIndiceConsulta As Long, ByVal mIndiceAlmacen As Long, ByVal mAnio As Long, ByVal mRegistroActual As Integer, ByVal mRegistrosProcesados As Boolean, ByVal mOrdenCompra As Boolean) As Boolean


        ' With neither processed records nor a purchase order there is nothing to record, so no
        ' row is written.
        If Not mRegistrosProcesados And Not mOrdenCompra Then Return True

        Using rsProgramacion As DataTable = intConexion.Consultar(ResourceStringDecoder.GetString(1884971036) & mIndiceConsulta, ResourceStringDecoder.GetString(1884971097), True, True)
            ' The row is added to the table before defaults are applied so ValoresPredeterminados
            ' can fill it in place, and the explicit assignments below then override those
            ' defaults.
            Dim drProgramacion As DataRow = rsProgramacion.NewRow()

            rsProgramacion.Rows.Add(drProgramacion)

            intConexion.ValoresPredeterminados(rsProgramacion, drProgramacion)

            drProgramacion(ResourceStringDecoder.GetString(1884948637)) = Empresa
            drProgramacion(ResourceStringDecoder.GetString(1884949251)) = srTipoEvento.RentaMensualExcedente
            drProgramacion(ResourceStringDecoder.GetString(1884957578)) = mAnio
            drProgramacion(ResourceStringDecoder.GetString(1884948660)) = mFecha
            drProgramacion(ResourceStringDecoder.GetString(1884948593)) = mFecha.Date
            drProgramacion(ResourceStringDecoder.GetString(1884952821)) = AppUtilities.FormatShortDate(mFecha)
            drProgramacion(ResourceStringDecoder.GetString(1884971070)) = mIndiceAlmacen
            drProgramacion(ResourceStringDecoder.GetString(1884957554)) = mRegistroActual
            ' Both flags are stored as bytes, 1 for True and 0 for False.
            drProgramacion(ResourceStringDecoder.GetString(1884957510)) = CByte(IIf(mRegistrosProcesados, 1, 0))
            drProgramacion(ResourceStringDecoder.GetString(1884955010)) = CByte(IIf(mOrdenCompra, 1, 0))

            intConexion.Guardar(ResourceStringDecoder.GetString(1884971097), True)

            ' The key column is read only after Guardar, so it holds whatever value the save left
            ' in the row.
            Dim intIndice As Long = drProgramacion(ResourceStringDecoder.GetString(1884948574))
        End Using

        Return True
    End Function

    ''' <summary>
    ''' Schedules the next workflow step on the agenda, but only for order documents; every other
    ''' document type returns False without scheduling.
    ''' </summary>
    Public Function ProcesarEnSiguientePaso(ByVal mFechaProgramacion As Date, ByVal mTipoObjetoMostrar As dcTipoObjeto, ByVal mTipoDocumentoAvance As dcTipoObjeto) As Boolean
        Select Case mTipoDocumentoAvance
            Case Estructuras.dcTipoObjeto.Pedido

                ' A temporary workflow line is built only to load its scheduled users, which
                ' become the agenda recipients; it is disposed right after ProgramarAgenda.
                Dim sigLinea As New clsLineaFlujoTrabajo(Empresa, 1, 2, 1, dcTipoObjeto.Pedido, 0, intConexion)
                sigLinea.CargarUsuariosProgramados(0, 0)
                intConexion.ProgramarAgenda(Empresa, IndiceProcesoLineaFlujoTrabajo, dcTipoObjeto.PasoFlujoTrabajo, mFechaProgramacion, sigLinea.UsuariosProgramados, EtiquetaAgenda, 2, TipoDocumentoModelo, mTipoObjetoMostrar, IndiceCliente)
                sigLinea.Dispose() : sigLinea = Nothing
                Return True
        End Select
        Return False
    End Function

    ''' <summary>
    ''' Reserves stock for each qualifying line of the model document and returns True only when no
    ''' pending order is still short of stock. When Forzar is False and NoApartar is set,
    ''' reservation is skipped and the result is False.
    ''' </summary>
    Public Function SurtirPedido(ByVal Forzar As Boolean) As Boolean
        Dim drDoctoProceso As DataRow, drEntrada As DataRow, Fecha As Date = intConexion.HoraServidor, IndiceMovimiento As Long
        Dim xa As Integer, xf As Integer, xi As Integer, lCosto As Decimal
        Dim apImprimir As celSerieLotePedimento, Costos(-1) As Long

        ' Only lines whose checked column equals 5 are processed; the rest are skipped.
        Using rsDoctosProceso As DataTable = intConexion.Consultar(ResourceStringDecoder.GetString(1884971480) & IndiceDocumentoModelo, True)
            For Each drDoctoProceso In rsDoctosProceso.Rows
                If CInt(drDoctoProceso(ResourceStringDecoder.GetString(1884948660))) <> 5 Then Continue For

                Dim SerieLotePedimento As New Collection, ExistenciaPendiente As Decimal
                ' Pending stock is read before any reservation for this line is made, and later
                ' reduced by existing reservations to get the quantity that can still be taken.
                ExistenciaPendiente = intConexion.VerificarExistencia(drDoctoProceso(ResourceStringDecoder.GetString(1884947148)), drDoctoProceso(ResourceStringDecoder.GetString(1884978766)))

                SerieLotePedimento = intConexion.CargarSerieLotePedimento(drDoctoProceso(ResourceStringDecoder.GetString(1884948574)))

                ' A null reservation column means the line has not been reserved yet: the order
                ' reservation is created and the column set to the line quantity. Otherwise the
                ' earlier movement index stored on the row is reused, so a line is reserved for
                ' the order at most once.
                If drDoctoProceso.IsNull(ResourceStringDecoder.GetString(1884978776)) Then
                    IndiceMovimiento = intConexion.ApartarExistencia(dcTipoObjeto.Pedido, Empresa, drDoctoProceso(ResourceStringDecoder.GetString(1884978766)), IndiceDocumentoModelo, drDoctoProceso(ResourceStringDecoder.GetString(1884947148)), IndiceCliente, drDoctoProceso(ResourceStringDecoder.GetString(1884948574)), drDoctoProceso(ResourceStringDecoder.GetString(1884978735)), 0, SerieLotePedimento, Fecha, 0, 0, 0, Nothing, 0, 0, Date.MinValue, 0)
                    drDoctoProceso(ResourceStringDecoder.GetString(1884978776)) = CDec(drDoctoProceso(ResourceStringDecoder.GetString(1884978735)))
                Else
                    IndiceMovimiento = drDoctoProceso(ResourceStringDecoder.GetString(1884978692))
                End If

                ' The condition reduces to Forzar Or Not NoApartar; a zero or negative reserved
                ' quantity skips the matching step entirely.
                If CDec(drDoctoProceso(ResourceStringDecoder.GetString(1884978776))) > 0 And ((Not Forzar And Not NoApartar) Or Forzar) Then
                    Dim Cantidad As Decimal

                    lCosto = 0
                    ' Available quantity is pending stock minus what is already reserved, e.g. 10
                    ' in stock with 4 reserved leaves 6; only a positive result looks up entries
                    ' and the last cost.
                    Cantidad = ExistenciaPendiente - intConexion.VerificarApartados(drDoctoProceso(ResourceStringDecoder.GetString(1884947148)), drDoctoProceso(ResourceStringDecoder.GetString(1884978766)))

                    If Cantidad > 0 Then
                        lCosto = intConexion.VerificarUltimoCosto(drDoctoProceso(ResourceStringDecoder.GetString(1884947148)), drDoctoProceso(ResourceStringDecoder.GetString(1884978766)))
                        Using rsDoctos As DataTable = intConexion.Consultar(ResourceStringDecoder.GetString(1884979168) & CLng(drDoctoProceso(ResourceStringDecoder.GetString(1884978766))) & ResourceStringDecoder.GetString(1884978392) & CLng(drDoctoProceso(ResourceStringDecoder.GetString(1884947148))) & ResourceStringDecoder.GetString(1884978245), True)

                            ' The line's type byte chooses traversal order over the entry rows:
                            ' most types walk them first to last, type 4 walks last to first (for
                            ' 3 rows: 2, 1, 0), and an unknown type shows a message and sets
                            ' bounds 0 to -1 so the loop runs zero times.
                            Select Case CByte(drDoctoProceso(ResourceStringDecoder.GetString(1884978266)))
                                Case 0, 1, 2, 3, 5, 6
                                    xa = 0 : xf = rsDoctos.Rows.Count - 1 : xi = 1
                                Case 4
                                    xa = rsDoctos.Rows.Count - 1 : xf = 0 : xi = -1
                                Case Else
                                    MsgBox(ResourceStringDecoder.GetString(1884956377), MsgBoxStyle.OkOnly)
                                    xa = 0 : xf = -1 : xi = 1
                            End Select

                            For xc As Integer = xa To xf Step xi
                                drEntrada = rsDoctos.Rows.Item(xc)

                                ' An entry already present in the collection, matched by its
                                ' movement index, is not added again, which keeps repeated runs
                                ' from duplicating entries.
                                Dim Apartar As Byte = 1
                                For Each apImp As celSerieLotePedimento In SerieLotePedimento
                                    If apImp.IndiceMovimientoEntrada = CLng(drEntrada(ResourceStringDecoder.GetString(1884948574))) Then Apartar = 0
                                Next
                                If CDec(drEntrada(ResourceStringDecoder.GetString(1884978221))) > 0 And Apartar = 1 Then
                                    ' Only entries with a positive remaining quantity become new
                                    ' serial/lot/customs records; both the current and previous
                                    ' entry indexes are set to the same movement.
                                    apImprimir = New celSerieLotePedimento(CByte(drEntrada(ResourceStringDecoder.GetString(1884966842))), CByte(drEntrada(ResourceStringDecoder.GetString(1884966796))), CByte(drEntrada(ResourceStringDecoder.GetString(1884966813))))


                                    With apImprimir
                                        .NumeroSerie = drEntrada(ResourceStringDecoder.GetString(1884949251))
                                        .NumeroLote = drEntrada(ResourceStringDecoder.GetString(1884948583))
                                        .FechaCaducidad = drEntrada(ResourceStringDecoder.GetString(1884949261))
                                        .FechaFabricacion = drEntrada(ResourceStringDecoder.GetString(1884948660))
                                        .NumeroPedimento = drEntrada(ResourceStringDecoder.GetString(1884952821))
                                        .Aduana = drEntrada(ResourceStringDecoder.GetString(1884952096))
                                        .FechaPedimento = (drEntrada(ResourceStringDecoder.GetString(1884949425)))
                                        .TipoCambio = CDec(drEntrada(ResourceStringDecoder.GetString(1884949403)))
                                        .NumeroAduana = CLng(drEntrada(ResourceStringDecoder.GetString(1884949393)))
                                        .Cantidad = CDec(drEntrada(ResourceStringDecoder.GetString(1884978221)))
                                        .IndiceMovimientoEntrada = drEntrada(ResourceStringDecoder.GetString(1884948574))
                                        .IndiceMovimientoEntradaAnterior = drEntrada(ResourceStringDecoder.GetString(1884948574))
                                    End With

                                    SerieLotePedimento.Add(apImprimir)
                                End If
                            Next
                        End Using
                    End If

                    ' The collected records are passed when the line's flag column equals 1, when
                    ' the collection is empty, or when forcing; otherwise the entry reservation is
                    ' made without them. Costos is an empty array and lCosto stays 0 when no
                    ' quantity was available.
                    If CByte(drDoctoProceso(ResourceStringDecoder.GetString(1884978238))) = 1 Or SerieLotePedimento.Count = 0 Or Forzar Then
                        intConexion.ApartarExistencia(dcTipoObjeto.Entrada, Empresa, 0, 0, 0, 0, 0, 0, Cantidad, SerieLotePedimento, Fecha, IndiceMovimiento, 0, 0, Costos, 0, lCosto, Date.MinValue, 0)
                    Else
                        intConexion.ApartarExistencia(dcTipoObjeto.Entrada, Empresa, 0, 0, 0, 0, 0, 0, Cantidad, Nothing, Fecha, IndiceMovimiento, 0, 0, Costos, 0, lCosto, Date.MinValue, 0)
                    End If
                End If
                ' The collection is handed back through DescargarSerieLotePedimento for every
                ' processed line, whether or not a reservation was made.
                intConexion.DescargarSerieLotePedimento(SerieLotePedimento)
            Next
        End Using

        If Not Forzar And NoApartar Then Return False
        Dim Apartado As Boolean = True

        Dim PedidosPendientes As New Collection
        ' Each pending order reported as lacking stock produces a notice for its assigned
        ' warehouse user and turns the result to False.
        If intConexion.PedidoFaltanteExistencia(IndiceDocumentoModelo, PedidosPendientes) Then
            If PedidosPendientes.Count > 0 Then
                For Each Pedidos As clsConexion.ConnectionInfo In PedidosPendientes
                    GenerarAvisoParaAsignadoAlmacen(ResourceStringDecoder.GetString(1884978196) & DataQueries.GetUserNameWithCode(intConexion, Pedidos.Id, "") & ResourceStringDecoder.GetString(1884978685) & Pedidos.Name & ResourceStringDecoder.GetString(1884978594), Pedidos.Id, True, acTipoActividad.PendienteSurtir)
                    Apartado = False
                Next
            End If
        End If
        Return Apartado
    End Function

    ''' <summary>
    ''' Records a postpone or reschedule activity as an authorised, processed step with the given
    ''' message; does nothing when SinProceso is set.
    ''' </summary>
    Public Sub GenerarActividadPosponerReprogamar(ByVal Mensaje As String, ByVal mTipoActividad As Estructuras.acTipoActividad, ByVal intFechaProgramacion As Date)
        If SinProceso Then Exit Sub

        ' The current step index is kept as the previous record and cleared before saving, so
        ' SaveCurrentStep and ConcluirPaso act on a new step rather than the existing one.
        IndiceActividad = 0 : TipoActividad = mTipoActividad : Estado = Estructuras.flEstadoPaso.Autorizado : PasoProcesado = 1 : _activityPending = True : IndiceRegistroAnterior = IndiceProcesoLineaFlujoTrabajo : IndiceProcesoLineaFlujoTrabajo = 0
        SaveCurrentStep(False, intFechaProgramacion, Estructuras.flEstadoPaso.Autorizado, PasoProcesado, 0)
        ConcluirPaso(True)

        ' The detail row is written after the step is saved and concluded, so it links to the step
        ' index as it stands after those calls.
        Using rsDoctosProceso As DataTable = intConexion.Consultar(ResourceStringDecoder.GetString(1884959060), ResourceStringDecoder.GetString(1884972214), False, True)
            Dim drDoctosProceso As DataRow = rsDoctosProceso.NewRow
            rsDoctosProceso.Rows.Add(drDoctosProceso)

            intConexion.ValoresPredeterminados(rsDoctosProceso, drDoctosProceso)

            drDoctosProceso(ResourceStringDecoder.GetString(1884948637)) = IndiceProcesoLineaFlujoTrabajo
            drDoctosProceso(ResourceStringDecoder.GetString(1884949251)) = dcTipoObjeto.PasoFlujoTrabajo
            ' Mid keeps at most the first 500 characters of the message.
            drDoctosProceso(ResourceStringDecoder.GetString(1884948583)) = Mid(Mensaje, 1, 500)
            drDoctosProceso(ResourceStringDecoder.GetString(1884949261)) = Estructuras.flEstadoPaso.Autorizado
            drDoctosProceso(ResourceStringDecoder.GetString(1884954826)) = SecurityProbe.CurrentUser.ID
            drDoctosProceso(ResourceStringDecoder.GetString(1884949393)) = SecurityProbe.CurrentUser.Nombre

            intConexion.Guardar(ResourceStringDecoder.GetString(1884972214), True)
            drDoctosProceso = Nothing
        End Using
    End Sub

    ''' <summary>
    ''' Records a print activity for the given printer with the computer name, user and document
    ''' label; skipped when SinProceso is set.
    ''' </summary>
    Public Sub GenerarActividadImprimir(ByVal Impresora As String)
        If SinProceso Then Exit Sub

        Dim Fecha As Date = intConexion.HoraServidor

        IndiceActividad = 0 : TipoActividad = acTipoActividad.ImpresionDocumento : Estado = Estructuras.flEstadoPaso.Autorizado : PasoProcesado = 1 : _activityPending = True : IndiceRegistroAnterior = IndiceProcesoLineaFlujoTrabajo : IndiceProcesoLineaFlujoTrabajo = 0
        SaveCurrentStep(False, Fecha, Estructuras.flEstadoPaso.Autorizado, PasoProcesado, 0)
        ConcluirPaso(True)

        Using rsDoctosProceso As DataTable = intConexion.Consultar(ResourceStringDecoder.GetString(1884959060), ResourceStringDecoder.GetString(1884972214), False, True)
            Dim drDoctosProceso As DataRow = rsDoctosProceso.NewRow
            rsDoctosProceso.Rows.Add(drDoctosProceso)

            intConexion.ValoresPredeterminados(rsDoctosProceso, drDoctosProceso)

            drDoctosProceso(ResourceStringDecoder.GetString(1884948637)) = IndiceProcesoLineaFlujoTrabajo
            drDoctosProceso(ResourceStringDecoder.GetString(1884949251)) = dcTipoObjeto.PasoFlujoTrabajo
            ' The stored text joins the computer name and printer name, cut to 500 characters.
            drDoctosProceso(ResourceStringDecoder.GetString(1884948583)) = Mid(ServiceAccessors.Computer.Name & ResourceStringDecoder.GetString(1884950252) & Impresora, 1, 500)
            drDoctosProceso(ResourceStringDecoder.GetString(1884949261)) = Estructuras.flEstadoPaso.Autorizado
            drDoctosProceso(ResourceStringDecoder.GetString(1884954826)) = SecurityProbe.CurrentUser.ID
            drDoctosProceso(ResourceStringDecoder.GetString(1884952821)) = DataQueries.FormatLongMessage(CInt(TipoDocumentoModelo)) & ResourceStringDecoder.GetString(1884948380) & EtiquetaAgenda
            drDoctosProceso(ResourceStringDecoder.GetString(1884949393)) = SecurityProbe.CurrentUser.Nombre
            drDoctosProceso(ResourceStringDecoder.GetString(1884957554)) = ServiceAccessors.Computer.Name
            intConexion.Guardar(ResourceStringDecoder.GetString(1884972214), True)
            drDoctosProceso = Nothing
        End Using
    End Sub

    ''' <summary>
    ''' Marks the current step concluded (1) or not (0) for the current user, whose ID is also kept
    ''' in LinkedIndex. When TipoActividad is 0 a second statement runs against the workflow line
    ''' and the model document with its type.
    ''' </summary>
    Public Sub ConcluirPaso(ByVal Valor As Boolean)
        LinkedIndex = SecurityProbe.CurrentUser.ID

        intConexion.Ejecutar(ResourceStringDecoder.GetString(1884978603) & CByte(IIf(Valor, 1, 0)) & ResourceStringDecoder.GetString(1884978568) & LinkedIndex & ResourceStringDecoder.GetString(1884950910) & IndiceProcesoLineaFlujoTrabajo & ResourceStringDecoder.GetString(1884949452), False)

        If TipoActividad = 0 Then
            intConexion.Ejecutar(ResourceStringDecoder.GetString(1884967580) & IndiceLineaFlujoTrabajo & ResourceStringDecoder.GetString(1884959228) & IndiceDocumentoModelo & ResourceStringDecoder.GetString(1884948619) & CInt(TipoDocumentoModelo), False)
        End If

        ' PasoConcluido mirrors the value written to the database only after both statements have
        ' run.
        PasoConcluido = Valor
    End Sub

    ''' <summary>
    ''' Looks up a user's printer by a key built from a fixed prefix and the user index; an unknown
    ''' user gives 0.
    ''' </summary>
    Public ReadOnly Property IndiceImpresora(ByVal mIndiceUsuario As Long) As Long
        Get
            If _printers.Contains(ResourceStringDecoder.GetString(1884950503) & mIndiceUsuario) Then Return CType(_printers(ResourceStringDecoder.GetString(1884950503) & mIndiceUsuario), celImpresora).IndiceImpresora
            Return 0
        End Get
    End Property

    ''' <summary>
    ''' Uses the same key as IndiceImpresora and returns 0 copies for an unknown user.
    ''' </summary>
    Public ReadOnly Property CopiasImpresora(ByVal mIndiceUsuario As Long) As Integer
        Get
            If _printers.Contains(ResourceStringDecoder.GetString(1884950503) & mIndiceUsuario) Then Return CType(_printers(ResourceStringDecoder.GetString(1884950503) & mIndiceUsuario), celImpresora).Copias
            Return 0
        End Get
    End Property

    ''' <summary>
    ''' Refreshes the printer assignments and schedules one print agenda entry for all their users;
    ''' with no printers nothing is scheduled.
    ''' </summary>
    Public Sub CrearTareaImpresion()
        Dim itmImpresora As celImpresora
        CargarUsuariosProgramadosImpresoras()
        If _printers.Count = 0 Then Exit Sub

        Dim Fecha As Date = intConexion.HoraServidor, UsuariosProgramados As String = String.Empty
        For Each itmImpresora In _printers
            ' Each user is wrapped in fixed delimiters before the Contains check, so a user with
            ' several printers appears once and one index cannot match inside another longer
            ' index.
            If Not UsuariosProgramados.Contains(ResourceStringDecoder.GetString(1884961679) & itmImpresora.IndiceUsuario & ResourceStringDecoder.GetString(1884959051)) Then
                ' The separator is added only between entries, never before the first.
                If UsuariosProgramados.Length > 0 Then UsuariosProgramados &= ResourceStringDecoder.GetString(1884954014)
                UsuariosProgramados &= ResourceStringDecoder.GetString(1884961679) & itmImpresora.IndiceUsuario & ResourceStringDecoder.GetString(1884959051)
            End If
        Next

        intConexion.ProgramarAgenda(Empresa, IndiceProcesoLineaFlujoTrabajo, dcTipoObjeto.ImpresionDocumentoCreado, Fecha, UsuariosProgramados, EtiquetaAgenda, 2, TipoDocumentoModelo, dcTipoObjeto.ImpresionDocumento, IndiceCliente)
    End Sub

    ''' <summary>
    ''' The connection must be stored first because the start time is read from the server through
    ''' it; the instance starts marked as changed.
    ''' </summary>
    Private Sub Initialize(ByVal Conexion As clsConexion)
        intConexion = Conexion
        _initTime = intConexion.HoraServidor
        _isDirty = True
    End Sub

    ''' <summary>
    ''' Records an activity that links this step to another document; unlike the other activity
    ''' methods it does not check SinProceso.
    ''' </summary>
    Public Sub GenerarActividadDocumentoEnlazado(ByVal mIndiceDocumentoRelacion As Long, ByVal mTipoActividad As Estructuras.acTipoActividad)
        ' The user ID is captured before the step state is reset and is written to two columns of
        ' the detail row.
        Dim idUsuario As Long = SecurityProbe.CurrentUser.ID, Fecha As Date = intConexion.HoraServidor
        IndiceActividad = 0 : TipoActividad = mTipoActividad : Estado = Estructuras.flEstadoPaso.Autorizado : PasoProcesado = 1 : _activityPending = True : IndiceRegistroAnterior = IndiceProcesoLineaFlujoTrabajo : IndiceProcesoLineaFlujoTrabajo = 0
        SaveCurrentStep(False, Fecha, Estado, PasoProcesado, 0)
        ConcluirPaso(True)
        Using rsDoctosProceso As DataTable = intConexion.Consultar(ResourceStringDecoder.GetString(1884959060), ResourceStringDecoder.GetString(1884972342), False, True)
            Dim drDoctosProceso As DataRow = rsDoctosProceso.NewRow
            rsDoctosProceso.Rows.Add(drDoctosProceso)

            intConexion.ValoresPredeterminados(rsDoctosProceso, drDoctosProceso)

            drDoctosProceso(ResourceStringDecoder.GetString(1884948637)) = IndiceProcesoLineaFlujoTrabajo
            drDoctosProceso(ResourceStringDecoder.GetString(1884949251)) = dcTipoObjeto.PasoFlujoTrabajo
            drDoctosProceso(ResourceStringDecoder.GetString(1884955467)) = mIndiceDocumentoRelacion
            drDoctosProceso(ResourceStringDecoder.GetString(1884949261)) = Estructuras.flEstadoPaso.Autorizado
            drDoctosProceso(ResourceStringDecoder.GetString(1884954826)) = SecurityProbe.CurrentUser.ID
            drDoctosProceso(ResourceStringDecoder.GetString(1884955064)) = idUsuario
            drDoctosProceso(ResourceStringDecoder.GetString(1884949393)) = SecurityProbe.CurrentUser.Nombre
            ' The name is looked up from the value just written to the row, so that column must be
            ' filled first.
            drDoctosProceso(ResourceStringDecoder.GetString(1884957554)) = DataQueries.GetTrimmedNameById(intConexion, drDoctosProceso(ResourceStringDecoder.GetString(1884955064)))
            intConexion.Guardar(ResourceStringDecoder.GetString(1884972342), True)
            drDoctosProceso = Nothing
        End Using

    End Sub

End Class
