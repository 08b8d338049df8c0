Option Strict Off
Option Explicit On

Imports DrataLor.Estructuras

Partial Public Class clsLineaFlujoTrabajo
    Implements IDisposable


    Public Sub CargarUsuariosProgramadosImpresoras()
        Dim rsImpresoras As DataTable, rsTmpImpresoras As DataTable
        Dim rsImpresora As DataRow
        Dim rsTmpImpresora As DataRow
        Dim nImpresora As celImpresora

        ' The collection is cleared on each call, so reloading does not pile up entries or hit
        ' duplicate keys from the last load.
        If _printers IsNot Nothing Then
            _printers.Clear()
        Else
            _printers = New Collection
        End If

        Select Case TipoDocumentoModelo
            Case dcTipoObjeto.OrdenEmbarque
                ' A shipment order first finds its flow through CxC_OEm. Only the first matching
                ' flow is used, and if none is found no printers are loaded.
                rsTmpImpresoras = intConexion.Consultar("SELECT IFLjT.IFLjT FROM CxC_OEm AS OEm JOIN CxP_CRg AS CRg ON OEm.IFLjT = CRg.IFLjT JOIN EsP_IFLjT AS IFLjT ON CRg.IFLjT = IFLjT.IFLjT AND OEm.ICRg = " & IndiceDocumentoModelo & " AND OEm.ICRg = IFLjT.IDoc", True)

                With rsTmpImpresoras
                    If .Rows.Count > 0 Then
                        rsImpresoras = intConexion.Consultar("SELECT IFLjT.IFLjT, IFLjT.Alm, IFLjT.NIFLjT, CRg.IEmp FROM CxP_CRg AS CRg JOIN EsP_IFLjT AS IFLjT ON CRg.IFLjT = IFLjT.IFLjT AND CRg.IFLjT = " & CLng(.Rows(0)("IFLjT")) & " AND IFLjT.TPaA = " & CInt(dcTipoObjeto.Impresion) & " AND CRg.ICRg = IFLjT.IDoc AND CRg.Can = 45", True)
                        For Each rsImpresora In rsImpresoras.Rows
                            ' Rows whose IFLjT is not greater than zero are skipped.
                            If CLng(rsImpresora.Item("IFLjT")) > 0 Then
                                nImpresora = New celImpresora(CLng(rsImpresora.Item("IFLjT")), CInt(rsImpresora.Item("Alm")), CLng(rsImpresora.Item("NIFLjT")))
                                ' The key is "F" plus NIFLjT, so two rows with the same NIFLjT
                                ' make Collection.Add throw an ArgumentException and stop the
                                ' load.
                                _printers.Add(nImpresora, "F" & CStr(CLng(rsImpresora.Item("NIFLjT"))))
                            End If
                        Next
                    End If
                End With

            Case Else
                ' Other document types look up printers directly by IndicePasoFlujoTrabajo and use
                ' a different Can filter than shipment orders.
                rsTmpImpresoras = intConexion.Consultar("SELECT IFLjT.IFLjT, IFLjT.Alm, IFLjT.NIFLjT, CRg.IEmp FROM CxP_CRg AS CRg JOIN EsP_IFLjT AS IFLjT ON CRg.IFLjT = IFLjT.IFLjT AND CRg.IFLjT = " & IndicePasoFlujoTrabajo & " AND IFLjT.TPaA = " & CInt(dcTipoObjeto.Impresion) & " AND CRg.ICRg = IFLjT.IDoc AND CRg.Can = 14", True)
                For Each rsTmpImpresora In rsTmpImpresoras.Rows
                    If CLng(rsTmpImpresora.Item("IFLjT")) > 0 Then
                        nImpresora = New celImpresora(CLng(rsTmpImpresora.Item("IFLjT")), CInt(rsTmpImpresora.Item("Alm")), CLng(rsTmpImpresora.Item("NIFLjT")))
                        _printers.Add(nImpresora, "F" & CStr(CLng(rsTmpImpresora.Item("NIFLjT"))))
                    End If
                Next
        End Select
        Exit Sub
    End Sub

    Public Sub CancelarFlujoTrabajo(ByVal Mensaje As String)

        Dim rsPaso As DataRow
        Dim rsImpresora As DataRow
        Dim vgTmpTipo As dcTipoObjeto
        Dim rsTmpPaso As DataTable
        Dim vgAhora As Date
        Dim vgSubTipo As dcSubTipoObjeto

        ' With SinProceso set, nothing is recorded and no notice or event is sent.
        If SinProceso Then Exit Sub

        ' One server timestamp is read once and used for both the saved step and the new step, so
        ' they carry the same time.
        vgAhora = intConexion.HoraServidor
        DesactivarProcesosAnteriores(flEstadoPaso.Cancelado)
        GuardarPaso(IndiceDocumentoModelo, vgAhora, SecurityProbe.CurrentUser.ID, flEstadoPaso.Cancelado, 1, String.Empty, False, False, 0, False, False, True)
        IndiceActividad = 0
        TipoActividad = acTipoActividad.CancelacionDocumento
        Estado = flEstadoPaso.Cancelado
        PasoProcesado = 1
        _activityPending = True

        ' The current step index is kept as the previous record before it is cleared, so the new
        ' step stays linked to it. Swapping these two lines would lose that link.
        IndiceRegistroAnterior = IndiceProcesoLineaFlujoTrabajo
        ' Nothing sets this Long to 0. SaveCurrentStep then works from an empty index, and the
        ' index it leaves here is the one written into the result row below.
        IndiceProcesoLineaFlujoTrabajo = Nothing
        SaveCurrentStep(False, vgAhora, flEstadoPaso.Cancelado, PasoProcesado, Nothing)
        ConcluirPaso(True)

        'Grabar el resultado del paso

        rsTmpPaso = intConexion.Consultar("Select * From EsP_PFLjT Where IPFLjT = 0", "EsP_PFLjT", True, True)
        Try

            rsPaso = rsTmpPaso.NewRow
            rsTmpPaso.Rows.Add(rsPaso)
            ' Defaults are applied after the row is added and before any field is set, so the
            ' values set below replace the defaults.
            intConexion.ValoresPredeterminados(rsTmpPaso, rsPaso)

            rsPaso.Item("IFLjT") = IndiceProcesoLineaFlujoTrabajo
            rsPaso.Item("TDoc") = dcTipoObjeto.PasoFlujoTrabajo
            ' Des holds at most 500 characters, so longer messages are cut.
            rsPaso.Item("Des") = Mid(Mensaje, 1, 500)
            rsPaso.Item("Est") = flEstadoPaso.Cancelado
            rsPaso.Item("IRcA") = SecurityProbe.CurrentUser.ID
            rsPaso.Item("NIEmp") = DataQueries.GetTrimmedNameById(intConexion, SecurityProbe.CurrentUser.ID)

            intConexion.Guardar("EsP_PFLjT", True)
            ' IPFLjT is only known after Guardar has stored the row.
            Dim resIPFLjT = CLng(rsPaso.Item("IPFLjT"))

            rsPaso = Nothing
        Finally
            If rsTmpPaso IsNot Nothing Then
                rsTmpPaso.Dispose()
            End If
        End Try

        ' For these document types a cancellation does not notify the seller or technician. All
        ' other types do.
        Select Case TipoDocumentoModelo
            Case dcTipoObjeto.DocumentoCargoProveedor, dcTipoObjeto.DocumentoCargoCliente,
                dcTipoObjeto.TicketAtencion, dcTipoObjeto.OrdenTrabajo, dcTipoObjeto.DocumentoAbonoCliente,
                dcTipoObjeto.DocumentoAbonoProveedor, dcTipoObjeto.ConclusionVentas, dcTipoObjeto.ConclusionOrdenTrabajo,
                dcTipoObjeto.ConclusionTicketAtencion
            Case Else
                NotifySellerTechnician(Mensaje, flEstadoPaso.Cancelado)
        End Select

        Select Case TipoDocumentoModelo
            Case dcTipoObjeto.TicketAtencion

                Dim rsDoc As DataTable
                ' If the ticket is not found, Rows(0) throws. The Finally block still disposes the
                ' table.
                rsDoc = intConexion.Consultar("Select IDoc, Med, Ds1, TipS from CxC_SPO Where IDoc = " & IndiceDocumentoModelo, True)
                Try
                    rsPaso = rsDoc.Rows(0)
                    vgSubTipo = CLng(rsPaso("TipS"))
                    With vgSubTipo
                        ' The ticket subtype picks where the event goes. Level 1 support goes to
                        ' the client with the message, a redelegated ticket goes to the portal, a
                        ' service provider ticket goes to EnvarAXPPS, and a sales assistant ticket
                        ' gets no event.
                        Select Case vgSubTipo
                            Case dcSubTipoObjeto.SoporteNivel1
                                intConexion.CrearEventoProveedorServicio(IndiceDocumentoModelo,
                                                                         dcTipoObjeto.TicketAtencion, 0, srTipoProceso.EnviarACliente,
                                                                         acTipoActividad.CancelacionDocumento, Mensaje)
                            Case dcSubTipoObjeto.SoporteRedeslegado
                                intConexion.CrearEventoProveedorServicio(IndiceDocumentoModelo,
                                                                         dcTipoObjeto.TicketAtencion, 0, srTipoProceso.EnviarAPortal, 0,
                                                                         String.Empty)
                            Case dcSubTipoObjeto.AsistenteVenta

                            Case dcSubTipoObjeto.ProveedordeServicio
                                intConexion.CrearEventoProveedorServicio(IndiceDocumentoModelo,
                                                                         dcTipoObjeto.TicketAtencion, 0, srTipoProceso.EnvarAXPPS, 0,
                                                                         String.Empty)
                        End Select
                    End With
                    rsPaso = Nothing
                Finally
                    If rsDoc IsNot Nothing Then
                        rsDoc.Dispose()
                    End If
                End Try
            Case Else
        End Select


        Exit Sub
    End Sub

    ''' <summary>
    ''' Unlike cancelling, this does not check SinProceso, does not open a new step and writes no
    ''' result row here. It only saves the step as Declinado and sends the notices.
    ''' </summary>
    Public Sub DeclinarFlujoTrabajo(ByVal Mensaje As String)

        Dim vgTmpTipo As dcTipoObjeto
        Dim vgSubTipo As dcSubTipoObjeto
        Dim rsPaso As DataRow
        Dim rsTmpDoc As DataTable
        Dim vgAhora As Date

        vgAhora = intConexion.HoraServidor
        DesactivarProcesosAnteriores(flEstadoPaso.Declinado)
        GuardarPaso(IndiceDocumentoModelo, vgAhora, SecurityProbe.CurrentUser.ID, flEstadoPaso.Declinado, 1, String.Empty, False, False, 0, False, False, True)

        Select Case TipoDocumentoModelo
            ' Declining skips the notice for a shorter list than cancelling does. Support payments
            ' and the conclusion types still notify here.
            Case dcTipoObjeto.DocumentoCargoProveedor, dcTipoObjeto.DocumentoCargoCliente,
                dcTipoObjeto.TicketAtencion, dcTipoObjeto.OrdenTrabajo
            Case Else
                NotifySellerTechnician(Mensaje, flEstadoPaso.Declinado)
        End Select

        Select Case TipoDocumentoModelo
            Case dcTipoObjeto.TicketAtencion

                rsTmpDoc = intConexion.Consultar("Select IDoc, Med, Ds1, TipS from CxC_SPO Where IDoc = " & IndiceDocumentoModelo, True)
                Try
                    rsPaso = rsTmpDoc.Rows(0)
                    vgSubTipo = CLng(rsPaso("TipS"))
                    With vgSubTipo
                        Select Case vgSubTipo
                            Case dcSubTipoObjeto.SoporteNivel1
                                intConexion.CrearEventoProveedorServicio(IndiceDocumentoModelo,
                                                                         dcTipoObjeto.TicketAtencion, 0, srTipoProceso.EnviarACliente,
                                                                         acTipoActividad.CancelacionDocumento, Mensaje)
                            Case dcSubTipoObjeto.SoporteRedeslegado
                                intConexion.CrearEventoProveedorServicio(IndiceDocumentoModelo,
                                                                         dcTipoObjeto.TicketAtencion, 0, srTipoProceso.EnviarAPortal, 0,
                                                                         String.Empty)
                            Case dcSubTipoObjeto.AsistenteVenta
                            Case dcSubTipoObjeto.ProveedordeServicio
                                intConexion.CrearEventoProveedorServicio(IndiceDocumentoModelo,
                                                                         dcTipoObjeto.TicketAtencion, 0, srTipoProceso.EnvarAXPPS, 0,
                                                                         String.Empty)
                        End Select
                    End With
                    rsPaso = Nothing
                Finally
                    If rsTmpDoc IsNot Nothing Then
                        rsTmpDoc.Dispose()
                    End If
                End Try

            Case Else
        End Select

        Exit Sub
    End Sub

    Public Sub GenerarAvisoParaVendedorTecnico(ByVal Mensaje As String,
                                               ByVal mEstado As flEstadoPaso)

        ' Public entry point that lets callers send the seller or technician notice on its own.
        NotifySellerTechnician(Mensaje, mEstado)

    End Sub

    ''' <summary>
    ''' Records a notice step for the document's responsible seller or technician, saves its result
    ''' row and schedules an agenda entry for that user at server time.
    ''' </summary>
    Private Sub NotifySellerTechnician(ByVal Mensaje As String, ByVal mEstado As flEstadoPaso)

        Dim rsTmpPaso As DataTable
        Dim vgTmpIAlmacen As Long, vgGenerarAviso As Boolean
        Dim rsAviso As DataRow
        Dim vgAgendarCon As Long
        Dim vgPromesaEjecucion As Date
        Dim sUsuariosProgramados As String()
        Dim vgEtiquetaAviso As String

        'Mandar aviso al vendedor o tecnico responsable de la solicitud de pedido
        vgAgendarCon = DataQueries.GetResponsibleUserId(intConexion, IndiceDocumentoModelo, TipoDocumentoModelo, acConfiguracionActividad.VendedorTecnicoOCreadorDocumento)
        vgPromesaEjecucion = intConexion.HoraServidor()
        ' With no responsible user found, the method returns before any step, row or agenda is
        ' created.
        If vgAgendarCon = 0 Then Exit Sub

        IndiceActividad = Nothing
        TipoActividad = acTipoActividad.Aviso
        Estado = mEstado
        PasoProcesado = 1
        _activityPending = True

        IndiceRegistroAnterior = IndiceProcesoLineaFlujoTrabajo
        IndiceProcesoLineaFlujoTrabajo = Nothing
        SaveCurrentStep(False, vgPromesaEjecucion, Estado, PasoProcesado, Nothing)
        ConcluirPaso(True)

        'Grabar el resultado del paso

        rsTmpPaso = intConexion.Consultar("Select * From EsP_PFLjT Where IPFLjT = 0", "EsP_PFLjT", True, True)
        Try

            rsAviso = rsTmpPaso.NewRow
            rsTmpPaso.Rows.Add(rsAviso)
            intConexion.ValoresPredeterminados(rsTmpPaso, rsAviso)

            rsAviso.Item("IFLjT") = IndiceProcesoLineaFlujoTrabajo
            rsAviso.Item("TDoc") = dcTipoObjeto.PasoFlujoTrabajo
            ' The description is the formatted document type, a space, the agenda label, a line
            ' feed and the message, cut to 500 characters.
            rsAviso.Item("Des") = Mid(DataQueries.FormatLongMessage(TipoDocumentoModelo) & " " & EtiquetaAgenda & Chr(10) & Mensaje, 1, 500)
            rsAviso.Item("UAEm") = CShort(-11)

            rsAviso.Item("Est") = flEstadoPaso.SinEstado
            rsAviso.Item("IRcA") = SecurityProbe.CurrentUser.ID

            'Avisar al Ejecutivo de la cuenta
            rsAviso.Item("FIAl") = AppUtilities.GetMessage(ResourceStringDecoder.GetString(1884972144), ResourceStringDecoder.GetString(1884972100), 11, String.Empty)
            rsAviso.Item("INEmp") = vgAgendarCon

            rsAviso.Item("NIEmp") = SecurityProbe.CurrentUser.Nombre
            rsAviso.Item("NINEm") = DataQueries.GetTrimmedNameById(intConexion, rsAviso.Item("INEmp"))

            intConexion.Guardar("EsP_PFLjT", True)
            ' The key of the new result row becomes the object the agenda entry points to.
            vgTmpIAlmacen = rsAviso.Item("IPFLjT")
            ' For responsible user 57 the tag is "[UE-P(U)=57]".
            vgEtiquetaAviso = "[UE-P(U)=" & rsAviso.Item("INEmp") & "]"

            rsAviso = Nothing
        Finally
            If rsTmpPaso IsNot Nothing Then
                rsTmpPaso.Dispose()
            End If
        End Try


        'Programar una agenda al ejecutivo
        intConexion.ProgramarAgenda(Empresa, vgTmpIAlmacen, dcTipoObjeto.Aviso, vgPromesaEjecucion, vgEtiquetaAviso, EtiquetaAgenda,
                                    3, TipoDocumentoModelo, dcTipoObjeto.Aviso, IndiceCliente)
    End Sub

    ''' <summary>
    ''' The step is saved with True and is not concluded. ScheduleNextStep then carries the flow on
    ''' to the authorization.
    ''' </summary>
    Public Sub RequerirAutorizacion(mUsuariosProgramados As String, ByVal IndiceDescuento As Long)

        Dim vgPromesaEjecucion As Date

        vgPromesaEjecucion = intConexion.HoraServidor()
        UsuariosProgramados = mUsuariosProgramados

        IndiceActividad = Nothing
        TipoActividad = acTipoActividad.AutorizarPrecio
        Estado = flEstadoPaso.SinEstado
        PasoProcesado = 1
        _activityPending = True

        IndiceRegistroAnterior = IndiceProcesoLineaFlujoTrabajo
        IndiceProcesoLineaFlujoTrabajo = Nothing
        SaveCurrentStep(True, vgPromesaEjecucion, Estado, PasoProcesado, Nothing)

        ScheduleNextStep()
        Exit Sub
    End Sub

    ''' <summary>
    ''' This records up to two notice steps. The first, when ConVendedor is set and a responsible
    ''' user exists, goes to the seller or technician. The second, for the warehouse's assigned
    ''' users, is always recorded.
    ''' </summary>
    Public Sub GenerarAvisoParaAsignadoAlmacen(ByVal Mensaje As String, ByVal IndiceAlmacen As Long, ByVal ConVendedor As Boolean,
                                                   ByVal mTipoActividad As acTipoActividad)

        Dim rsImpresoras As DataTable
        Dim rsImpresora As DataRow
        Dim rsTmpPaso As DataTable
        Dim vgTmpIAlmacen As Long, vgGenerarAviso As Boolean
        Dim rsAviso As DataRow
        Dim vgAgendarCon As Long
        Dim vgPromesaEjecucion As Date
        Dim sUsuariosProgramados As String()
        Dim vgUsuariosProgramados As String = String.Empty
        Dim vgEtiquetaAviso As String
        Dim vgIFLjTAviso As Long = 0

        vgPromesaEjecucion = intConexion.HoraServidor()

        If ConVendedor Then
            'Mandar aviso al vendedor o tecnico responsable de la solicitud de pedido
            vgAgendarCon = DataQueries.GetResponsibleUserId(intConexion, IndiceDocumentoModelo, TipoDocumentoModelo, acConfiguracionActividad.VendedorTecnicoOCreadorDocumento)
            If vgAgendarCon > 0 Then

                IndiceActividad = Nothing
                TipoActividad = acTipoActividad.Aviso
                Estado = flEstadoPaso.Autorizado
                PasoProcesado = 1
                _activityPending = True

                IndiceRegistroAnterior = IndiceProcesoLineaFlujoTrabajo
                IndiceProcesoLineaFlujoTrabajo = Nothing
                SaveCurrentStep(False, vgPromesaEjecucion, Estado, PasoProcesado, Nothing)
                ConcluirPaso(True)

                'Grabar el resultado del paso
                vgIFLjTAviso = 0
                ' The notice key is reset, so a failed save cannot reuse a key from before.
                rsTmpPaso = intConexion.Consultar("Select * From EsP_PFLjT Where IPFLjT = 0", "EsP_PFLjT", True, True)
                Try
                    rsAviso = rsTmpPaso.NewRow
                    rsTmpPaso.Rows.Add(rsAviso)
                    intConexion.ValoresPredeterminados(rsTmpPaso, rsAviso)

                    rsAviso.Item("IFLjT") = IndiceProcesoLineaFlujoTrabajo
                    rsAviso.Item("TDoc") = dcTipoObjeto.PasoFlujoTrabajo
                    rsAviso.Item("Des") = Mid(Mensaje, 1, 500)
                    rsAviso.Item("Est") = flEstadoPaso.SinEstado
                    rsAviso.Item("UAEm") = SecurityProbe.CurrentUser.ID
                    rsAviso.Item("IRcA") = SecurityProbe.CurrentUser.ID

                    'Avisar al Ejecutivo de la cuenta
                    rsAviso.Item("FIAl") = DataQueries.GetTrimmedNameById(intConexion, vgAgendarCon)
                    rsAviso.Item("INEmp") = vgAgendarCon

                    rsAviso.Item("NIEmp") = SecurityProbe.CurrentUser.Nombre
                    rsAviso.Item("NINEm") = DataQueries.GetTrimmedNameById(intConexion, vgAgendarCon)

                    intConexion.Guardar("EsP_PFLjT", True)
                    vgIFLjTAviso = CLng(rsAviso.Item("IPFLjT"))
                    rsAviso = Nothing
                Finally
                    If rsTmpPaso IsNot Nothing Then
                        rsTmpPaso.Dispose()
                    End If
                End Try

                'Programar una agenda al ejecutivo

                vgUsuariosProgramados = "[UE-P(U)=" & vgAgendarCon & "]"
                ' The tag built for the seller starts the user list that the warehouse agenda
                ' extends below.
                intConexion.ProgramarAgenda(Empresa, vgIFLjTAviso, dcTipoObjeto.Aviso, vgPromesaEjecucion, vgUsuariosProgramados, EtiquetaAgenda,
                                            3, TipoDocumentoModelo, dcTipoObjeto.Aviso, IndiceCliente)

            End If
        End If

        'Avisar a los usuarios relacionados con el VSM/Mostrador.
        rsImpresoras = intConexion.Consultar("SELECT CIFLjT, IFLjT, ICnf, CaA, Ff, CoA, CoT FROM EsP_CIFLjT WHERE IFLjT = " &
                                                 IndiceAlmacen & " AND CaA = " & 4 &
                                                 " AND CoT = " & 12 & " AND ICnf = " &
                                                 34 & ResourceStringDecoder.GetString(1884972450), True)

        Try
            ' The warehouse step is recorded even when the query above returns no rows.
            IndiceActividad = Nothing
            TipoActividad = mTipoActividad
            Estado = flEstadoPaso.Autorizado
            PasoProcesado = 1
            _activityPending = True

            IndiceRegistroAnterior = IndiceProcesoLineaFlujoTrabajo
            IndiceProcesoLineaFlujoTrabajo = Nothing
            SaveCurrentStep(False, vgPromesaEjecucion, Estado, PasoProcesado, Nothing)
            ConcluirPaso(True)

            'Grabar el resultado del paso

            rsTmpPaso = intConexion.Consultar("Select * From EsP_PFLjT Where IPFLjT = 0", "EsP_PFLjT", True, True)
            Try

                rsAviso = rsTmpPaso.NewRow
                rsTmpPaso.Rows.Add(rsAviso)
                intConexion.ValoresPredeterminados(rsTmpPaso, rsAviso)

                rsAviso.Item("IFLjT") = IndiceProcesoLineaFlujoTrabajo
                rsAviso.Item("TDoc") = dcTipoObjeto.PasoFlujoTrabajo
                rsAviso.Item("Des") = Mid(Mensaje, 1, 500)
                rsAviso.Item("Est") = flEstadoPaso.Autorizado

                rsAviso.Item("UAEm") = CShort(-16)
                rsAviso.Item("IRcA") = SecurityProbe.CurrentUser.ID

                rsAviso.Item("FIAl") = AppUtilities.GetMessage(ResourceStringDecoder.GetString(1884972144), ResourceStringDecoder.GetString(1884972100), 16, String.Empty)
                rsAviso.Item("NIEmp") = SecurityProbe.CurrentUser.Nombre
                rsAviso.Item("NINEm") = AppUtilities.GetMessage(ResourceStringDecoder.GetString(1884972144), ResourceStringDecoder.GetString(1884972100), 16, String.Empty)

                intConexion.Guardar("EsP_PFLjT", True)
                vgTmpIAlmacen = rsAviso.Item("IPFLjT")
                rsAviso = Nothing
            Finally
                If rsTmpPaso IsNot Nothing Then
                    rsTmpPaso.Dispose()
                End If
            End Try

            'Programar una o varias agendas a cada vendedor o tecnico asignado al cliente
            For Each rsImpresora In rsImpresoras.Rows
                ' Each tag goes on its own line. For seller 57 followed by users 8 and 9 the list
                ' is "[UE-P(U)=57]", "[UE-P(U)=8]" and "[UE-P(U)=9]", separated by vbNewLine.
                If vgUsuariosProgramados.Length > 0 Then
                    vgUsuariosProgramados &= vbNewLine
                End If
                vgUsuariosProgramados &= "[UE-P(U)=" & CLng(rsImpresora("CoA")) & "]"
            Next

            ' Only the Aviso activity type gets an agenda entry. Other types leave the step
            ' recorded with nothing scheduled.
            If mTipoActividad = acTipoActividad.Aviso Then
                intConexion.ProgramarAgenda(Empresa, vgTmpIAlmacen, dcTipoObjeto.Aviso, vgPromesaEjecucion, vgUsuariosProgramados,
                                            EtiquetaAgenda, 3, TipoDocumentoModelo, dcTipoObjeto.Aviso, IndiceCliente)
            End If


        Finally
            ' The user query is disposed even when saving a step fails.
            If rsImpresoras IsNot Nothing Then
                rsImpresoras.Dispose()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Records a notice step for the given user and schedules an agenda entry. The description
    ''' includes the elapsed time and the limit in hours and minutes.
    ''' </summary>
    Public Sub GenerarAvisoSupervisor(ByVal mIndiceUsuario As Long, ByVal Tiempo As Long, ByVal Limite As Long)

        Dim rsPaso As DataRow
        Dim rsPasoAutorizacion As DataTable
        Dim rsTmpPaso As DataTable
        Dim vgTmpIAlmacen As Long
        Dim sUsuariosProgramados As String
        Dim vgEtiquetaAviso As String
        Dim rsAviso As DataRow
        Dim vgPromesaEjecucion As Date


        vgPromesaEjecucion = intConexion.HoraServidor()

        IndiceActividad = Nothing
        TipoActividad = acTipoActividad.Aviso
        Estado = flEstadoPaso.Autorizado
        PasoProcesado = 1
        _activityPending = True

        IndiceRegistroAnterior = IndiceProcesoLineaFlujoTrabajo
        IndiceProcesoLineaFlujoTrabajo = Nothing
        SaveCurrentStep(False, vgPromesaEjecucion, Estado, PasoProcesado, Nothing)
        ConcluirPaso(True)

        ' This query is filtered by the new step, TPaA and the user. Any rows it returns are
        ' loaded along with the added row before Guardar runs.
        rsPasoAutorizacion = intConexion.Consultar("Select * From EsP_PFLjT Where IFLjT = " & IndiceProcesoLineaFlujoTrabajo & " AND TPaA = " & 11 & " AND UAEm = " & mIndiceUsuario, "EsP_PFLjT", True, True)

        'Grabar el resultado del paso
        Try
            rsPaso = rsPasoAutorizacion.NewRow
            rsPasoAutorizacion.Rows.Add(rsPaso)
            intConexion.ValoresPredeterminados(rsPasoAutorizacion, rsPaso)

            rsPaso.Item("IFLjT") = IndiceProcesoLineaFlujoTrabajo
            rsPaso.Item("TDoc") = dcTipoObjeto.PasoFlujoTrabajo
            rsPaso.Item("Des") = Mid(DataQueries.FormatLongMessage(TipoDocumentoModelo) & " " & EtiquetaAgenda & "Tiempo: " & AppUtilities.FormatDuration(Tiempo, grTipoTiempo.HorasMinutos) &
                                     " Limite:" & AppUtilities.FormatDuration(Limite, grTipoTiempo.HorasMinutos), 1, 500)

            'Actualizar el vendedor o técnico asignado al documento
            rsPaso.Item("UAEm") = mIndiceUsuario
            rsPaso.Item("Est") = flEstadoPaso.SinEstado
            rsPaso.Item("IRcA") = SecurityProbe.CurrentUser.ID

            rsPaso.Item("FIAl") = SecurityProbe.CurrentUser.Nombre
            rsPaso.Item("INEmp") = mIndiceUsuario
            rsPaso.Item("NIEmp") = SecurityProbe.CurrentUser.Nombre
            ' NINEm is filled from INEmp, so it names the notified user, not the current one.
            rsPaso.Item("NINEm") = DataQueries.GetTrimmedNameById(intConexion, CLng(rsPaso.Item("INEmp")))
            intConexion.Guardar("EsP_PFLjT", True)
            vgTmpIAlmacen = CLng(rsPaso.Item("IPFLjT"))
            vgEtiquetaAviso = "[UE-P(U)=" & rsPaso("INEmp") & "]"
            rsPaso = Nothing

        Finally
            If rsPasoAutorizacion IsNot Nothing Then
                rsPasoAutorizacion.Dispose()
            End If
        End Try

        intConexion.ProgramarAgenda(Empresa, vgTmpIAlmacen, dcTipoObjeto.Aviso, vgPromesaEjecucion, vgEtiquetaAviso, EtiquetaAgenda,
                                    3, TipoDocumentoModelo, dcTipoObjeto.Aviso, IndiceCliente)

    End Sub
End Class
