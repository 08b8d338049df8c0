' Holds one workflow-line step process and its step settings, read from the flPasoFlujoTrabajo and
' flProcesoLineaFlujoTrabajo tables through intConexion. Each constructor calls Initialize with
' the connection first. It then finds either a step definition (by company, workflow, phase, stage
' and document type, or by workflow index) or a process record for a line and document, and copies
' the step's flags into public fields. When the first three constructors find no row they set
' SinProceso and leave the settings at their defaults. DesactivarProcesosAnteriores closes the
' current line's process records, and BuscarTipoDocumentoModeloAnterior walks back through earlier
' process records, reloading the same object's fields at each hop.
Partial Public Class clsLineaFlujoTrabajo : Implements IDisposable

    ''' <summary>
    ''' Shared connection that every query and save in this class goes through; it is used right
    ''' after Initialize runs in each constructor.
    ''' </summary>
    Public intConexion As clsConexion

#Region "Propiedades"

    Dim _isDisposed As Boolean = False

    Private _isDirty As Boolean = False
    Public Empresa As Long = 0
    Public IndiceCliente As Long = 0
    Public IndiceLineaFlujoTrabajo As Long = 0
    Public FlujoTrabajo As Estructuras.flFlujoTrabajo
    Dim _currentPhase As Estructuras.flFase
    Dim _currentStage As Estructuras.flEtapa
    Public IndiceRegistroAnterior As Long = 0
    Public IndiceProcesoDocumentoModeloAnterior As Long = 0
    Public IndicePasoFlujoTrabajo As Long = 0
    Public IndiceActividad As Long = 0
    Public IndiceFlujoTrabajo As Long = 0
    Public TipoActividad As Estructuras.acTipoActividad = CType(0, Estructuras.acTipoActividad)
    Public FechaAplicacion As Date = Nothing   'Fecha de aplicación
    Public FechaProgramacion As Date = Nothing  'Fecha en que se programó la ejecución del paso para la linea
    Dim LinkedIndex As Long = 0

    Public Estado As Estructuras.flEstadoPaso = Estructuras.flEstadoPaso.SinEstado 'Estado actual del paso 
    Public IndiceDocumentoModelo As Long = 0
    Public TipoDocumentoModelo As Estructuras.dcTipoObjeto
    ''' <summary>
    ''' Set to 1 at the end of DesactivarProcesosAnteriores.
    ''' </summary>
    Public PasoProcesado As Byte = 0 'Si el documento modelo ya se proceso en algun momento. El valor es 0 cuando no esta procesado y cuando se inicia el trámite; y 1 cuando se ejecuto ó se reprocesa el paso
    Public UsuariosProgramados As String = String.Empty
    Public EtiquetaAgenda As String = String.Empty
    Public IndiceProcesoLineaFlujoTrabajoInicioDocumentoModelo As Long = 0
    ''' <summary>
    ''' BuscarTipoDocumentoModeloAnterior compares this value against its starting value when
    ''' searching by sub-line.
    ''' </summary>
    Public IndiceSubLinea As Long = 0 'Usado para limitar el rastreo de un documento modelo requerido

    '------------------------------------------------
    '-- Configuraciones del paso del flujo
    '------------------------------------------------
    Dim _initTime As Date = Now
    ''' <summary>
    ''' Set to True only when a constructor found a step definition row in flPasoFlujoTrabajo.
    ''' </summary>
    Dim _activityPending As Boolean = False
    ''' <summary>
    ''' True when a lookup found no matching step or process row; the constructors that set it leave
    ''' the remaining settings at their defaults.
    ''' </summary>
    Public SinProceso As Boolean = False
    Public IndiceProcesoLineaFlujoTrabajo As Long = 0
    Dim _currentSection As Estructuras.tsSeccion = Estructuras.tsSeccion.ActividadEjecutarPaso
    Public ProcesoAutomatico As Boolean
    Public DespachoAutomatico As Boolean
    Public PermitirReasignar As Boolean
    Public ConcluirTicket As Boolean
    Public NoApartar As Boolean
    Public IndiceFormato As Long
    Public DiasVencimiento As Byte
    Dim _printers As Collection = Nothing
    Public PedidoVenta As Byte = 0
    ''' <summary>
    ''' Set to True for each closed record in DesactivarProcesosAnteriores; if that method finds no
    ''' rows it stays unchanged.
    ''' </summary>
    Public PasoConcluido As Boolean = False
    ''' <summary>
    ''' Cleared alongside PasoConcluido when previous processes are closed.
    ''' </summary>
    Public Programado As Boolean = False
    '------------------------------------------------

#End Region

#Region "Metodos del proceso del flujo de trabajo"


    '**************************************************************************************************
    '--- Cargar el paso 
    Public Sub New(ByVal mEmpresa As Long, ByVal mFlujoTrabajo As Estructuras.flFlujoTrabajo, ByVal mFase As Estructuras.flFase, ByVal mEtapa As Estructuras.flEtapa, ByVal mTipoDocumentoModelo As Estructuras.dcTipoObjeto, ByVal mIndiceCliente As Long, ByVal mConexion As clsConexion)

        ' Initialize must run before anything else, because ConexionValida and every query below
        ' use intConexion.
        Initialize(mConexion)
        intConexion.ConexionValida()
        Empresa = mEmpresa
        IndiceCliente = mIndiceCliente
        FlujoTrabajo = mFlujoTrabajo
        _currentPhase = mFase
        _currentStage = mEtapa
        TipoDocumentoModelo = mTipoDocumentoModelo
        SinProceso = False
        ' Only the first row is used. The filter on type, company, workflow, phase and stage is
        ' extended by a fragment read from the resource decoder, whose text is not shown here.
        Using Resultado = intConexion.Consultar("SELECT * FROM flPasoFlujoTrabajo ppft WHERE ppft.TipoDocumentoModelo = " & TipoDocumentoModelo & " AND ppft.Empresa = " & Empresa & " AND ppft.FlujoTrabajo = " & FlujoTrabajo & " AND ppft.Fase = " & _currentPhase & " AND ppft.Etapa = " & _currentStage & ResourceStringDecoder.GetString(1884952375), True)
            If Resultado.Rows.Count > 0 Then
                With Resultado.Rows(0)
                    IndicePasoFlujoTrabajo = .Item("Indice")
                    ' This constructor takes the workflow index from the row, while the second
                    ' constructor takes it as an argument.
                    IndiceFlujoTrabajo = .Item("Flujo")
                    ' Flags are stored as bytes; only the value 1 maps to True, so 0, 2 or any
                    ' other value gives False.
                    ProcesoAutomatico = If(CByte(.Item("ProcesoAutomatico")) = 1, True, False)
                    IndiceFormato = .Item("Formato")
                    DiasVencimiento = .Item("DiasVencimiento")
                    PedidoVenta = .Item("PedidoVenta")
                    DespachoAutomatico = If(CByte(.Item("DespachoAutomatico")) = 1, True, False)
                    PermitirReasignar = If(CByte(.Item("PermitirReasignar")) = 1, True, False)
                    ConcluirTicket = If(CByte(.Item("ConcluirTicket")) = 1, True, False)
                    NoApartar = If(CByte(.Item("NoApartar")) = 1, True, False)
                    _activityPending = True
                End With
            Else
                ' No step is configured for this combination, so the settings fields keep their
                ' defaults and _activityPending stays False.
                SinProceso = True
            End If
        End Using
    End Sub

    ''' <summary>
    ''' Looks up the step by workflow index and document type, and takes the workflow, phase and
    ''' stage from the row instead of from the caller.
    ''' </summary>
    Public Sub New(ByVal mEmpresa As Long, ByVal mIndiceFlujoTrabajo As Long, ByVal mTipoDocumentoModelo As Estructuras.dcTipoObjeto, ByVal mIndiceCliente As Long, ByVal mConexion As clsConexion)

        Initialize(mConexion)
        intConexion.ConexionValida()
        Empresa = mEmpresa
        IndiceCliente = mIndiceCliente
        TipoDocumentoModelo = mTipoDocumentoModelo
        IndiceFlujoTrabajo = mIndiceFlujoTrabajo
        SinProceso = False
        Using Resultado = intConexion.Consultar("SELECT * FROM flPasoFlujoTrabajo ppft WHERE ppft.TipoDocumentoModelo = " & TipoDocumentoModelo & " AND ppft.Flujo = " & mIndiceFlujoTrabajo, True)
            If Resultado.Rows.Count > 0 Then
                With Resultado.Rows(0)
                    IndicePasoFlujoTrabajo = .Item("Indice")
                    FlujoTrabajo = .Item("FlujoTrabajo")
                    _currentPhase = .Item("Fase")
                    _currentStage = .Item("Etapa")
                    ProcesoAutomatico = If(CByte(.Item("ProcesoAutomatico")) = 1, True, False)
                    IndiceFormato = .Item("Formato")
                    DiasVencimiento = .Item("DiasVencimiento")
                    PedidoVenta = .Item("PedidoVenta")
                    DespachoAutomatico = If(CByte(.Item("DespachoAutomatico")) = 1, True, False)
                    PermitirReasignar = If(CByte(.Item("PermitirReasignar")) = 1, True, False)
                    ConcluirTicket = If(CByte(.Item("ConcluirTicket")) = 1, True, False)
                    NoApartar = If(CByte(.Item("NoApartar")) = 1, True, False)
                    _activityPending = True
                End With
            Else
                SinProceso = True
            End If
        End Using
    End Sub

    ''' <summary>
    ''' Loads the process record for a line and a model document. Unlike the first two constructors,
    ''' it does not call ConexionValida.
    ''' </summary>
    Public Sub New(ByVal mIndiceLineaFlujoTrabajo As Long,
                   ByVal mIndiceDocumentoModelo As Long, ByVal mTipoDocumentoModelo As Estructuras.dcTipoObjeto,
                   ByVal mConexion As clsConexion)


        Initialize(mConexion)
        IndiceLineaFlujoTrabajo = mIndiceLineaFlujoTrabajo
        IndiceDocumentoModelo = mIndiceDocumentoModelo
        TipoDocumentoModelo = mTipoDocumentoModelo
        SinProceso = False
ReconsultarLFT:

        ' Rows are ordered by ID so that the first row is always the oldest of any duplicates.
        Using Resultado = intConexion.Consultar("SELECT * FROM flProcesoLineaFlujoTrabajo plft WHERE plft.LineaFlujoTrabajo= " & IndiceLineaFlujoTrabajo & " AND plft.DocumentoModelo = " & IndiceDocumentoModelo & " AND plft.TipoDocumentoModelo = " & TipoDocumentoModelo & " ORDER BY plft.ID", True)
            If Resultado.Rows.Count > 1 Then
                ' While more than one record exists, the lowest ID is deleted and the query runs
                ' again. For example, with IDs 5, 9 and 12, the first pass deletes 5, the second
                ' deletes 9, and ID 12 is kept.
                intConexion.Ejecutar("DELETE FROM flProcesoLineaFlujoTrabajo WHERE ID = " & CType(Resultado.Rows(0).Item("ID"), Long) & " LIMIT 1", False)
                GoTo ReconsultarLFT
            ElseIf Resultado.Rows.Count = 0 Then
                ' With no record the process index is zero, yet CargarProcesoLineaFlujoTrabajo
                ' below is still called with that value.
                IndiceProcesoLineaFlujoTrabajo = 0
                SinProceso = True
            Else
                IndiceProcesoLineaFlujoTrabajo = Resultado.Rows(0).Item("ID")
            End If
        End Using

        CargarProcesoLineaFlujoTrabajo()

        ' The step settings are read only if the earlier calls left a positive step index. The
        ' block reads Rows(0) without a count check, so that step ID is expected to exist.
        If IndicePasoFlujoTrabajo > 0 Then
            Using Resultado = intConexion.Consultar("SELECT * FROM flPasoFlujoTrabajo WHERE ID = " & IndicePasoFlujoTrabajo, True)
                With Resultado.Rows(0)
                    ProcesoAutomatico = If(CByte(.Item("ProcesoAutomatico")) = 1, True, False)
                    IndiceFormato = .Item("Formato")
                    DiasVencimiento = .Item("DiasVencimiento")
                    PedidoVenta = .Item("PedidoVenta")
                    DespachoAutomatico = If(CByte(.Item("DespachoAutomatico")) = 1, True, False)
                    PermitirReasignar = If(CByte(.Item("PermitirReasignar")) = 1, True, False)
                    ConcluirTicket = If(CByte(.Item("ConcluirTicket")) = 1, True, False)
                    NoApartar = If(CByte(.Item("NoApartar")) = 1, True, False)
                End With
            End Using
        End If
    End Sub

    ''' <summary>
    ''' Loads directly from a known process record ID, with no duplicate cleanup and no
    ''' ConexionValida call; SinProceso is not changed here.
    ''' </summary>
    Public Sub New(ByVal mIndiceProcesoLineaFlujoTrabajo As Long, ByVal mConexion As clsConexion)

        Initialize(mConexion)
        IndiceProcesoLineaFlujoTrabajo = mIndiceProcesoLineaFlujoTrabajo
        CargarProcesoLineaFlujoTrabajo()
        If IndicePasoFlujoTrabajo > 0 Then
            Using Resultado = intConexion.Consultar("SELECT * FROM flPasoFlujoTrabajo WHERE ID = " & IndicePasoFlujoTrabajo, True)
                With Resultado.Rows(0)
                    ProcesoAutomatico = If(CByte(.Item("ProcesoAutomatico")) = 1, True, False)
                    IndiceFormato = .Item("Formato")
                    DiasVencimiento = .Item("DiasVencimiento")
                    PedidoVenta = .Item("PedidoVenta")
                    DespachoAutomatico = If(CByte(.Item("DespachoAutomatico")) = 1, True, False)
                    PermitirReasignar = If(CByte(.Item("PermitirReasignar")) = 1, True, False)
                    ConcluirTicket = If(CByte(.Item("ConcluirTicket")) = 1, True, False)
                    NoApartar = If(CByte(.Item("NoApartar")) = 1, True, False)
                End With
            End Using
        End If
    End Sub

    Public Sub DesactivarProcesosAnteriores(ByVal mEstadoNuevo As Estructuras.flEstadoPaso)

        ' Loads every process record of this line and document. The join text passed as the second
        ' argument is passed again to Guardar at the end, after the rows have been edited in
        ' memory.
        Using Resultado = intConexion.Consultar("SELECT * FROM flProcesoLineaFlujoTrabajo plft WHERE plft.LineaFlujoTrabajo = " & IndiceLineaFlujoTrabajo & " AND plft.DocumentoModelo = " & IndiceDocumentoModelo & " AND plft.TipoDocumentoModelo = " & TipoDocumentoModelo, "LEFT JOIN flEtapa epa ON (epa.dcTipoDocumento = plft.TipoDocumentoModelo AND epa.ID = plft.Estado)", True, True)
            For Each Renglon As DataRow In Resultado.Rows

                ' The ConcluirTicket column of each row is rewritten. A value of 0 becomes
                ' Omitido; 2, 3 and 6 are kept as they are; any other value becomes the new state.
                Select Case CType(Renglon.Item("ConcluirTicket"), Byte)
                    Case 0
                        Renglon.Item("ConcluirTicket") = Estructuras.flEstadoPaso.Omitido
                    Case 2, 3, 6
                    Case Else
                        Renglon.Item("ConcluirTicket") = mEstadoNuevo
                End Select
                ' This check runs after the Select and overrides it. A row with Estado 0 and
                ' ConcluirTicket 0 therefore ends with mEstadoNuevo, not Omitido.
                If CLng(Renglon.Item("Estado")) = 0 Then
                    Renglon.Item("ConcluirTicket") = mEstadoNuevo
                End If

                Renglon.Item("Cerrado") = 1
                Renglon.Item("PasoConcluido") = 1
                Renglon.Item("Actualizado") = 1
                ' These instance fields are set on every iteration, so they change only if at
                ' least one row was found.
                Programado = False
                PasoConcluido = True

                ' Removes the agenda entries tied to this process record, keyed by its ID as a
                ' workflow-step object.
                intConexion.BorrarAgenda(CLng(Renglon.Item("ID")), Estructuras.dcTipoObjeto.PasoFlujoTrabajo)
                ' Follow-up work depends on the row's Estado; values other than 4 and 1 get
                ' nothing beyond the closing above.
                Select Case CByte(Renglon.Item("Estado"))
                    Case 4
                        ' Client reference rows linked to this process with Estado 4 have their
                        ' agenda entries removed, then the loaded set is saved under the same text
                        ' key.
                        Using Lista = intConexion.Consultar("SELECT * FROM rgReferenciaCliente WHERE TramiteDocumentoModelo = " & CLng(Renglon.Item("ID")) & " AND Estado = " & 4, "INSERT INTO rgReferenciaCliente", True, True)
                            For Each Lote As DataRow In Lista.Rows
                                intConexion.BorrarAgenda(CLng(Lote.Item("ID")), Estructuras.dcTipoObjeto.ReferenciaCliente)
                            Next
                            intConexion.Guardar("INSERT INTO rgReferenciaCliente", True)
                        End Using
                    Case 1
                        ' Process records of the same company and client whose model document is
                        ' this row's ID, with document type 11, are set to Estado 1 and saved.
                        Using Lista = intConexion.Consultar("SELECT * FROM flProcesoLineaFlujoTrabajo WHERE flProcesoLineaFlujoTrabajo.Empresa = " & Empresa & " AND flProcesoLineaFlujoTrabajo.Cliente =  " & IndiceCliente & " AND DocumentoModelo = " & CLng(Renglon.Item("ID")) & " AND TipoDocumentoModelo = " & 11, "INSERT INTO flProcesoLineaFlujoTrabajo", True, True)
                            For Each Registro As DataRow In Lista.Rows
                                Registro.Item("Estado") = 1
                            Next
                            intConexion.Guardar("INSERT INTO flProcesoLineaFlujoTrabajo", True)
                        End Using
                End Select

            Next
            ' This runs even when the loop had no rows. It marks PasoConcluido in the database
            ' before Guardar writes the edited rows, which already carry PasoConcluido = 1.
            intConexion.Ejecutar("UPDATE flProcesoLineaFlujoTrabajo SET PasoConcluido = 1 WHERE LineaFlujoTrabajo = " & IndiceLineaFlujoTrabajo & " AND DocumentoModelo = " & IndiceDocumentoModelo & " AND TipoDocumentoModelo = " & TipoDocumentoModelo, False)

            'Limpiar información
            intConexion.Guardar("LEFT JOIN flEtapa epa ON (epa.dcTipoDocumento = plft.TipoDocumentoModelo AND epa.ID = plft.Estado)", True)
        End Using

        ' The in-memory state is updated only after all database work for the records has been
        ' issued.
        Estado = mEstadoNuevo
        PasoProcesado = 1

    End Sub
    '--- Si retorna False no encontro la instancia, si no se actualiza con la que encontro
    Public Function BuscarTipoDocumentoModeloAnterior(ByVal mTipoDocumentoModelo As Estructuras.dcTipoObjeto, ByVal PorSubLinea As Boolean) As Boolean
        'Cargar los procesos anteriores
        If PorSubLinea Then
            ' The starting sub-line is captured so the walk stops as soon as a loaded record
            ' belongs to a different sub-line.
            Dim mSubLinea = IndiceSubLinea
            ' Each pass replaces the object's current process with its predecessor and reloads
            ' every field. The loop ends when the type matches, the document index is zero, the
            ' sub-line changes, or there is no predecessor.
            While (TipoDocumentoModelo <> mTipoDocumentoModelo) And (IndiceDocumentoModelo > 0) And (IndiceSubLinea = mSubLinea) And (IndiceProcesoDocumentoModeloAnterior > 0)
                IndiceProcesoLineaFlujoTrabajo = IndiceProcesoDocumentoModeloAnterior
                CargarProcesoLineaFlujoTrabajo()
            End While
        Else
            ' The same backward walk as above, but it may cross sub-lines.
            While (TipoDocumentoModelo <> mTipoDocumentoModelo) And (IndiceDocumentoModelo > 0) And (IndiceProcesoDocumentoModeloAnterior > 0)
                IndiceProcesoLineaFlujoTrabajo = IndiceProcesoDocumentoModeloAnterior
                CargarProcesoLineaFlujoTrabajo()
            End While
        End If
        ' The object is not restored on failure. For example, if the chain runs out before the
        ' requested type is reached, False is returned and the fields still hold the earliest
        ' record visited.
        If (IndiceDocumentoModelo = 0) Or (mTipoDocumentoModelo <> TipoDocumentoModelo) Then
            Return False
        Else
            Return True
        End If
    End Function

#End Region

End Class
