' Loads one workflow-line process record from the database into this class's fields, and works out
' a step state from a linked start-document process record. CargarProcesoLineaFlujoTrabajo reads
' IndiceProcesoLineaFlujoTrabajo and sets SinProceso, which marks the instance as having no
' process. ResolveStepState reads IndiceProcesoLineaFlujoTrabajoInicioDocumentoModelo and
' TipoActividad, so it gives a meaningful answer only after those fields are loaded.
Option Strict Off
Option Explicit On

Imports DrataLor.Estructuras

Partial Public Class clsLineaFlujoTrabajo
    Implements IDisposable



    Public Sub CargarProcesoLineaFlujoTrabajo()
        Dim info As DataRow

        ' SinProceso is only ever set to True within this method, so once it is set, later calls
        ' return without querying.
        If SinProceso Then Exit Sub
        ' An index of 0 means there is no process to load, so the instance is marked as having
        ' none.
        If IndiceProcesoLineaFlujoTrabajo = 0 Then
            IndiceProcesoLineaFlujoTrabajo = 0
            SinProceso = True
            Exit Sub
        End If

        SinProceso = False
        info = Nothing
        ' The query text is a decoded resource string with the index appended as text; only the
        ' first returned row is used.
        Using tabla As DataTable = intConexion.Consultar(ResourceStringDecoder.GetString(1884967495) & CStr(IndiceProcesoLineaFlujoTrabajo), True)
            If tabla.Rows.Count > 0 Then
                info = tabla.Rows(0)
                Empresa = info.Item("Empresa")
                IndiceCliente = info.Item("IndiceCliente")
                IndiceLineaFlujoTrabajo = info.Item("IndiceLineaFlujoTrabajo")
                FlujoTrabajo = info.Item("FlujoTrabajo")
                _currentPhase = info.Item("Fase")
                _currentStage = info.Item("Etapa")
                IndiceRegistroAnterior = info.Item("IndiceRegistroAnterior")
                IndiceProcesoDocumentoModeloAnterior = info.Item("IndiceProcesoDocumentoModeloAnterior")
                IndicePasoFlujoTrabajo = info.Item("IndicePasoFlujoTrabajo")
                IndiceActividad = info.Item("IndiceActividad")
                IndiceFlujoTrabajo = info.Item("IndiceFlujoTrabajo")
                TipoActividad = info.Item("TipoActividad")
                FechaAplicacion = info.Item("FechaAplicacion")
                FechaProgramacion = info.Item("FechaProgramacion")
                ' The "Version" column is stored in LinkedIndex.
                LinkedIndex = info.Item("Version")
                Estado = info.Item("Estado")
                IndiceDocumentoModelo = info.Item("IndiceDocumentoModelo")
                TipoDocumentoModelo = info.Item("TipoDocumentoModelo")
                PasoProcesado = info.Item("PasoProcesado")
                UsuariosProgramados = info.Item("UsuariosProgramados")
                EtiquetaAgenda = info.Item("EtiquetaAgenda")
                IndiceProcesoLineaFlujoTrabajoInicioDocumentoModelo = info.Item("IndiceProcesoLineaFlujoTrabajoInicioDocumentoModelo")
                _currentSection = info.Item("Seccion")
                IndiceSubLinea = info.Item("IndiceSubLinea")
                ' These flags are True only when the stored byte is exactly 1; for example, 2
                ' gives False.
                PasoConcluido = (CByte(info.Item("PasoConcluido")) = 1)
                Programado = (CByte(info.Item("Programado")) = 1)
                info = Nothing
            Else
                ' If no row exists, the index is reset to 0 and SinProceso is set, so later calls
                ' skip the query.
                IndiceProcesoLineaFlujoTrabajo = 0
                SinProceso = True
            End If

        End Using

    End Sub


    ''' <summary>
    ''' Returns 0 when there is no linked start-document process or the activity type is Ninguno. It
    ''' returns INICIADO when the linked record is not found, and otherwise the record's Estado
    ''' byte.
    ''' </summary>
    Private Function ResolveStepState() As flEstadoPaso
        Dim info As DataRow
        ResolveStepState = 0
        If IndiceProcesoLineaFlujoTrabajoInicioDocumentoModelo > 0 And TipoActividad <> acTipoActividad.Ninguno Then
            info = Nothing
            Using tabla As DataTable = intConexion.Consultar(ResourceStringDecoder.GetString(1884967424) & CStr(IndiceProcesoLineaFlujoTrabajoInicioDocumentoModelo), True)
                If tabla.Rows.Count = 0 Then
                    ResolveStepState = flEstadoPaso.INICIADO
                Else
                    info = tabla.Rows(0)
                    ResolveStepState = CByte(info.Item("Estado"))
                End If
            End Using
        End If


    End Function

End Class
