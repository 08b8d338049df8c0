' Saves one workflow step as a database row and then keeps the step's agenda entry and supervision
' notice in line with it. GuardarPaso copies its arguments onto the object's properties and may
' replace the state with the one from ResolveStepState. It then either adds a new row or updates
' the first row returned for IndiceProcesoLineaFlujoTrabajo, saves through intConexion and reads
' the row index back. With that index it schedules the next step or clears the agenda, and
' optionally builds lists of users for the supervision command. _activityPending, _initTime and
' the index properties carry state between calls on the same object.
Option Strict Off
Option Explicit On

Imports DrataLor.Estructuras
Imports MySql.Data.MySqlClient

Partial Public Class clsLineaFlujoTrabajo
    Implements IDisposable

    'Lista de usuarios que se carga desde la forma de guardar cambios y se asigna a este objetos

#Region "Funciones"
    ''' <summary>
    ''' Returns True at its end on every path through this code. A zero index or empty label leaves
    ''' the current property value in place. CambiarFechaActual makes the programmed date also count
    ''' as the creation time. GuardarSupervision = False skips the whole notice block.
    ''' </summary>
    Public Function GuardarPaso(ByVal mIndiceDocumentoModelo As Long, ByVal mFechaProgramacion As Date, ByVal mIndiceUsuarioAtendio As Long, ByVal mEstado As flEstadoPaso, ByVal mPasoProcesado As Byte, ByVal mEtiquetaAgenda As String, ByVal PermitirProgramar As Boolean, ByVal ForzarProgramar As Boolean, ByVal mUsuarioFijoProgramado As Long, ByVal mSubLineaNueva As Boolean, Optional CambiarFechaActual As Boolean = False, Optional ByVal GuardarSupervision As Boolean = True) As Boolean
        Dim QF As DataRow
        Dim Usuarios As String
        Dim IndicesUsuarios As String
        ' Server time is the default creation time. When CambiarFechaActual is set, it and
        ' _initTime both take mFechaProgramacion, so the elapsed seconds added below come to 0.
        Dim FechaAlta As Date = intConexion.HoraServidor

        Dim EstadoAnterior As Byte = 0
        Dim HorasAnteriores As Long

        Dim SupervisarRegistro As Byte
        Dim SupervisarPaso As Byte

        Dim FechaAviso As Date

        Dim resNotificarCaltetra As Boolean
        Dim tmpTipoObjeto As dcTipoObjeto

        If CambiarFechaActual Then
            FechaAlta = mFechaProgramacion
            _initTime = mFechaProgramacion
        End If

        ' A zero or negative index keeps the value already on the object. FechaProgramacion,
        ' Estado and PasoProcesado below are always overwritten.
        If mIndiceDocumentoModelo > 0 Then
            IndiceDocumentoModelo = mIndiceDocumentoModelo
        End If
        If mIndiceUsuarioAtendio > 0 Then
            LinkedIndex = mIndiceUsuarioAtendio
        End If
        FechaProgramacion = mFechaProgramacion
        Estado = mEstado
        PasoProcesado = mPasoProcesado
        If mEtiquetaAgenda <> String.Empty Then
            EtiquetaAgenda = mEtiquetaAgenda
        End If

        ' A line without an index gets one from Ejecutar, built from Empresa and IndiceCliente,
        ' before any step row refers to it.
        If IndiceLineaFlujoTrabajo = 0 Then
            IndiceLineaFlujoTrabajo = intConexion.Ejecutar(ResourceStringDecoder.GetString(1884967911) & Empresa & ResourceStringDecoder.GetString(1884949069) & IndiceCliente & ResourceStringDecoder.GetString(1884967899), True)
        End If

        ' The override applies only to a step that already belongs to a started chain and carries
        ' an activity type and index.
        If IndiceProcesoLineaFlujoTrabajoInicioDocumentoModelo > 0 And TipoActividad <> 0 And IndiceActividad > 0 Then
            Dim EstadoPasoDecision As flEstadoPaso = ResolveStepState()

            ' Clearing both scheduling flags here makes the checks at 124 and 136 come out false,
            ' so the step is stored as not scheduled and its agenda entry is removed.
            If EstadoPasoDecision = flEstadoPaso.Autorizado Or EstadoPasoDecision = flEstadoPaso.Suspendido Then 'Obtener el estado que indico la persona en el documento modelo que genero la actividad, ya que si es autorizado o suspendido, esa actividad va a indicar que el estado es autorizado o suspendido
                Estado = EstadoPasoDecision
                PasoProcesado = 1
                PermitirProgramar = False
                ForzarProgramar = False
            End If
        End If
        ' Runs before the row is filled, where UsuariosProgramados is written.
        Me.CargarUsuariosProgramados(mUsuarioFijoProgramado, 0)

        ' The second argument is the same name later passed to Guardar, which ties the save to
        ' this table.
        Using QR As DataTable = intConexion.Consultar(ResourceStringDecoder.GetString(1884967495) & IndiceProcesoLineaFlujoTrabajo, ResourceStringDecoder.GetString(1884967847), True, True)

            ' An empty result forces a new row even when no activity was marked pending. Otherwise
            ' Rows(0) in the Else branch would fail.
            If QR.Rows.Count = 0 And _activityPending = False Then
                _activityPending = True
            End If


            ' New-row branch: this is the only place that sets the ownership, phase, stage, chain
            ' and creation columns. Updates never touch them again.
            If _activityPending Then
                QF = QR.NewRow
                QR.Rows.Add(QF)
                QF(ResourceStringDecoder.GetString(1884948637)) = Empresa
                QF(ResourceStringDecoder.GetString(1884947148)) = IndiceCliente
                QF(ResourceStringDecoder.GetString(1884957578)) = IndiceLineaFlujoTrabajo
                QF(ResourceStringDecoder.GetString(1884949261)) = FlujoTrabajo
                QF(ResourceStringDecoder.GetString(1884950365)) = _currentPhase
                QF(ResourceStringDecoder.GetString(1884948660)) = _currentStage

                QF(ResourceStringDecoder.GetString(1884962171)) = IndiceRegistroAnterior
                QF(ResourceStringDecoder.GetString(1884957762)) = IndicePasoFlujoTrabajo
                QF(ResourceStringDecoder.GetString(1884957544)) = IndiceActividad
                QF(ResourceStringDecoder.GetString(1884949403)) = IndiceFlujoTrabajo
                QF(ResourceStringDecoder.GetString(1884957554)) = TipoActividad
                QF(ResourceStringDecoder.GetString(1884957648)) = FechaAlta
                QF(ResourceStringDecoder.GetString(1884957564)) = FechaAlta.Date
                QF(ResourceStringDecoder.GetString(1884957510)) = AppUtilities.FormatShortDate(FechaAlta)
                ' This column holds the seconds between _initTime and this save. For example,
                ' 10:00:00 to 10:02:00 stores 120.
                QF(ResourceStringDecoder.GetString(1884955010)) = DateDiff(DateInterval.Second, _initTime, FechaAlta)
                ' An unset application date (Nothing) falls back to the creation time, which gives
                ' 0 seconds below.
                If FechaAplicacion = Nothing Then
                    FechaAplicacion = FechaAlta
                End If
                ' The value is in seconds despite the name. Application at 09:00:00 and creation
                ' at 09:10:00 give 600. A negative value, when the application date is later than
                ' the creation time, is clamped to 0.
                HorasAnteriores = DateDiff(DateInterval.Second, FechaAplicacion, FechaAlta)
                If HorasAnteriores < 0 Then HorasAnteriores = 0
                QF(ResourceStringDecoder.GetString(1884957520)) = HorasAnteriores

                QF(ResourceStringDecoder.GetString(1884967478)) = IndiceProcesoLineaFlujoTrabajoInicioDocumentoModelo
                QF(ResourceStringDecoder.GetString(1884952831)) = IndiceProcesoDocumentoModeloAnterior
                QF(ResourceStringDecoder.GetString(1884951678)) = 0
                ' A new sub-line id is the whole number of seconds from UnixEpoch() to the current
                ' UTC time. It is taken when none exists yet or the caller asks for a new
                ' sub-line.
                If IndiceSubLinea = 0 Or mSubLineaNueva Then IndiceSubLinea = CInt((Now.ToUniversalTime - UnixEpoch()).TotalSeconds)
                QF(ResourceStringDecoder.GetString(1884951624)) = IndiceSubLinea

                ' A new row starts with this column at 0, which the Else branch reads back as
                ' EstadoAnterior and as PasoConcluido.
                QF(ResourceStringDecoder.GetString(1884968227)) = 0
                QF(ResourceStringDecoder.GetString(1884957496)) = LinkedIndex
                PasoConcluido = False
            Else
                ' Update branch: only the first returned row is edited.
                QF = QR.Rows(0)
                EstadoAnterior = QF(ResourceStringDecoder.GetString(1884968227))
                ' The elapsed time accumulates. A stored 120, plus a save 90 seconds after
                ' _initTime, becomes 210.
                QF(ResourceStringDecoder.GetString(1884955010)) = CLng(QF(ResourceStringDecoder.GetString(1884955010))) + DateDiff(DateInterval.Second, _initTime, FechaAlta)
                ' PasoConcluido is True only when the stored column equals 1.
                PasoConcluido = CByte(QF(ResourceStringDecoder.GetString(1884968227))) = 1
            End If

            ' The fields from here on are written for both new and updated rows.
            QF(ResourceStringDecoder.GetString(1884957530)) = FechaProgramacion
            QF(ResourceStringDecoder.GetString(1884959000)) = FechaProgramacion.Date
            QF(ResourceStringDecoder.GetString(1884957486)) = AppUtilities.FormatShortDate(FechaProgramacion)
            QF(ResourceStringDecoder.GetString(1884968834)) = Estado
            QF(ResourceStringDecoder.GetString(1884961520)) = IndiceDocumentoModelo
            QF(ResourceStringDecoder.GetString(1884967468)) = TipoDocumentoModelo
            QF(ResourceStringDecoder.GetString(1884968281)) = PasoProcesado
            QF(ResourceStringDecoder.GetString(1884960725)) = UsuariosProgramados
            QF(ResourceStringDecoder.GetString(1884959481)) = EtiquetaAgenda
            QF(ResourceStringDecoder.GetString(1884950777)) = _currentSection
            ' And binds tighter than Or, so this is (mPasoProcesado = 0 And PermitirProgramar) Or
            ' ForzarProgramar. Parameter 1 with Permitir True and Forzar False gives 0. Forzar
            ' True gives 1 whatever else is set.
            QF(ResourceStringDecoder.GetString(1884950723)) = CByte(IIf(mPasoProcesado = 0 And PermitirProgramar Or ForzarProgramar, 1, 0))
            Programado = CByte(QF(ResourceStringDecoder.GetString(1884950723))) = 1
            ' Clamps a negative value already stored on an updated row, so a saved row never keeps
            ' a negative count.
            If CLng(QF(ResourceStringDecoder.GetString(1884957520))) < 0 Then QF(ResourceStringDecoder.GetString(1884957520)) = 0
            ' Guardar must run before the index is read back, so that the following steps use the
            ' saved row's index.
            intConexion.Guardar(ResourceStringDecoder.GetString(1884967847), True)
            IndiceProcesoLineaFlujoTrabajo = CLng(QF(ResourceStringDecoder.GetString(1884948574)))
        End Using

        ' The first saved step of a chain becomes the chain's own start, and Ejecutar writes that
        ' link to the row just saved.
        If IndiceProcesoLineaFlujoTrabajoInicioDocumentoModelo = 0 Then
            IndiceProcesoLineaFlujoTrabajoInicioDocumentoModelo = IndiceProcesoLineaFlujoTrabajo
            intConexion.Ejecutar(ResourceStringDecoder.GetString(1884967868) & IndiceProcesoLineaFlujoTrabajoInicioDocumentoModelo & ResourceStringDecoder.GetString(1884950910) & IndiceProcesoLineaFlujoTrabajo & ResourceStringDecoder.GetString(1884949452), False)
        End If

        ' Same expression as at 124, so the stored scheduled flag and the agenda always agree.
        If mPasoProcesado = 0 And PermitirProgramar Or ForzarProgramar Then
            ScheduleNextStep()
        Else
            ' Not scheduled: any agenda entry for this step is removed, the same call as
            ' QuitarProgramacion.
            intConexion.BorrarAgenda(IndiceProcesoLineaFlujoTrabajo, dcTipoObjeto.PasoFlujoTrabajo)
        End If

        ' Reset so that the next call on this object updates the saved row instead of adding
        ' another, unless the query again returns no rows.
        _activityPending = False

        ' Runs a command keyed by company, line, sub-line and this step's index. It always
        ' executes, whether the step was scheduled or not.
        intConexion.Ejecutar(ResourceStringDecoder.GetString(1884967833) & Empresa & ResourceStringDecoder.GetString(1884949069) & IndiceLineaFlujoTrabajo & ResourceStringDecoder.GetString(1884949069) & IndiceSubLinea & ResourceStringDecoder.GetString(1884949069) & IndiceProcesoLineaFlujoTrabajo & ResourceStringDecoder.GetString(1884967757) & IndiceProcesoLineaFlujoTrabajo, False)

        If GuardarSupervision Then
            'Guardar supervision
            SupervisarRegistro = 0
            SupervisarPaso = 0
            resNotificarCaltetra = False

            ' For TipoActividad 0, both flags are set only when EstadoAnterior is 0, which is a
            ' new row or an unfinished step. The four listed types always set both. Any other type
            ' sets only the record flag, and only when an activity index exists.
            Select Case TipoActividad
                Case 0
                    If EstadoAnterior = 0 Then
                        SupervisarRegistro = 1
                        SupervisarPaso = 1
                    End If

                Case acTipoActividad.DespachadoTicketAtencion, acTipoActividad.DespachadoOrdenTrabajo, acTipoActividad.DespachadoOrdenEmbarque, acTipoActividad.AutorizarPrecio
                    SupervisarRegistro = 1
                    SupervisarPaso = 1
                Case Else
                    If IndiceActividad > 0 Then SupervisarRegistro = 1

            End Select

            If SupervisarRegistro = 1 Or SupervisarPaso = 1 Then

                ' With Option Strict Off, the document type converts implicitly to dcTipoObjeto.
                tmpTipoObjeto = TipoDocumentoModelo

                Select Case tmpTipoObjeto
                    Case dcTipoObjeto.TicketAtencion, dcTipoObjeto.OrdenTrabajo
                        Using tmpdt As DataTable = intConexion.Consultar(ResourceStringDecoder.GetString(1884967732) & IndiceDocumentoModelo, True)
                            If tmpdt.Rows.Count > 0 Then
                                ' resNotificarCaltetra becomes True only when the first row's
                                ' column reads 0. No rows, or any other object type, leaves it
                                ' False.
                                resNotificarCaltetra = (CByte(tmpdt.Rows(0).Item(ResourceStringDecoder.GetString(1884967707))) = 0)
                            End If
                        End Using

                    Case dcTipoObjeto.OrdenEmbarque
                        Using tmpdt As DataTable = intConexion.Consultar(ResourceStringDecoder.GetString(1884967141) & IndiceDocumentoModelo, True)
                            If tmpdt.Rows.Count > 0 Then
                                resNotificarCaltetra = (CByte(tmpdt.Rows(0).Item(ResourceStringDecoder.GetString(1884967116))) = 0)
                            End If
                        End Using

                End Select

                Usuarios = String.Empty
                IndicesUsuarios = String.Empty
                ' False uses the queries ending in 3 and 47, and True uses those ending in 53 and
                ' 54. In both cases the first list goes to Usuarios and the second to
                ' IndicesUsuarios.
                If resNotificarCaltetra = False Then
                    Using Supervisores As DataTable = intConexion.Consultar(ResourceStringDecoder.GetString(1884967126) & IndicePasoFlujoTrabajo & ResourceStringDecoder.GetString(1884952721) & 11 & ResourceStringDecoder.GetString(1884948619) & 12 & ResourceStringDecoder.GetString(1884966560) & 3 & ResourceStringDecoder.GetString(1884967065), True)
                        For Each QF In Supervisores.Rows
                            ' Each entry is a prefix, one column, a separator and another column.
                            ' Entries are joined by a separate delimiter string, which is added
                            ' only from the second entry onward.
                            If Usuarios.Length > 0 Then Usuarios &= ResourceStringDecoder.GetString(1884954014)
                            Usuarios &= ResourceStringDecoder.GetString(1884961679) & CStr(QF(ResourceStringDecoder.GetString(1884947148))) & ResourceStringDecoder.GetString(1884967036) & CStr(QF(ResourceStringDecoder.GetString(1884948593)))
                        Next
                    End Using

                    Using Asignado As DataTable = intConexion.Consultar(ResourceStringDecoder.GetString(1884967126) & IndicePasoFlujoTrabajo & ResourceStringDecoder.GetString(1884952721) & 11 & ResourceStringDecoder.GetString(1884948619) & 12 & ResourceStringDecoder.GetString(1884966560) & 47 & ResourceStringDecoder.GetString(1884967065), True)
                        For Each QF In Asignado.Rows
                            If IndicesUsuarios.Length > 0 Then IndicesUsuarios &= ResourceStringDecoder.GetString(1884954014)
                            IndicesUsuarios &= ResourceStringDecoder.GetString(1884961679) & CStr(QF(ResourceStringDecoder.GetString(1884947148))) & ResourceStringDecoder.GetString(1884967036) & CStr(QF(ResourceStringDecoder.GetString(1884948593)))
                        Next
                    End Using
                Else
                    Using AvisarSupervisor As DataTable = intConexion.Consultar(ResourceStringDecoder.GetString(1884967126) & IndicePasoFlujoTrabajo & ResourceStringDecoder.GetString(1884952721) & 11 & ResourceStringDecoder.GetString(1884948619) & 12 & ResourceStringDecoder.GetString(1884966560) & 53 & ResourceStringDecoder.GetString(1884967065), True)
                        For Each QF In AvisarSupervisor.Rows
                            If Usuarios.Length > 0 Then Usuarios &= ResourceStringDecoder.GetString(1884954014)
                            Usuarios &= ResourceStringDecoder.GetString(1884961679) & CStr(QF(ResourceStringDecoder.GetString(1884947148))) & ResourceStringDecoder.GetString(1884967036) & CStr(QF(ResourceStringDecoder.GetString(1884948593)))
                        Next
                    End Using

                    Using AvisarAsignado As DataTable = intConexion.Consultar(ResourceStringDecoder.GetString(1884967126) & IndicePasoFlujoTrabajo & ResourceStringDecoder.GetString(1884952721) & 11 & ResourceStringDecoder.GetString(1884948619) & 12 & ResourceStringDecoder.GetString(1884966560) & 54 & ResourceStringDecoder.GetString(1884967065), True)
                        For Each QF In AvisarAsignado.Rows
                            If IndicesUsuarios.Length > 0 Then IndicesUsuarios &= ResourceStringDecoder.GetString(1884954014)
                            IndicesUsuarios &= ResourceStringDecoder.GetString(1884961679) & CStr(QF(ResourceStringDecoder.GetString(1884947148))) & ResourceStringDecoder.GetString(1884967036) & CStr(QF(ResourceStringDecoder.GetString(1884948593)))
                        Next
                    End Using
                End If

                ' The notice date is the creation time, except for LaborVenta, which uses the
                ' programmed date.
                FechaAviso = FechaAlta
                If tmpTipoObjeto = dcTipoObjeto.LaborVenta Then
                    FechaAviso = FechaProgramacion
                End If

                ' An empty list is replaced by the prefix string alone, so the command always gets
                ' a non-empty value. Both lists are escaped with MySqlHelper.EscapeString before
                ' they are concatenated.
                If Usuarios.Length = 0 Then Usuarios = ResourceStringDecoder.GetString(1884961679)
                If IndicesUsuarios.Length = 0 Then IndicesUsuarios = ResourceStringDecoder.GetString(1884961679)

                ' Both flags set and record-only send the same command text.
                If SupervisarRegistro = 1 And SupervisarPaso = 1 Then
                    intConexion.Ejecutar(ResourceStringDecoder.GetString(1884966982) & Empresa & ResourceStringDecoder.GetString(1884949069) & IndiceLineaFlujoTrabajo & ResourceStringDecoder.GetString(1884949069) & IndiceDocumentoModelo & ResourceStringDecoder.GetString(1884949069) & CInt(TipoDocumentoModelo) & ResourceStringDecoder.GetString(1884949069) & IndiceProcesoLineaFlujoTrabajo & ResourceStringDecoder.GetString(1884952603) & MySqlHelper.EscapeString(Usuarios) & ResourceStringDecoder.GetString(1884959471) & MySqlHelper.EscapeString(IndicesUsuarios) & ResourceStringDecoder.GetString(1884967399) & AppUtilities.FormatDateTime(FechaAviso, True) & ResourceStringDecoder.GetString(1884967414) & IndicePasoFlujoTrabajo & ResourceStringDecoder.GetString(1884949069) & AppUtilities.FormatDateTime(FechaAviso, True) & ResourceStringDecoder.GetString(1884967360) & IndiceProcesoLineaFlujoTrabajo & ResourceStringDecoder.GetString(1884967334) & AppUtilities.FormatDateTime(FechaAviso, True) & ResourceStringDecoder.GetString(1884959662) & AppUtilities.FormatDateTime(FechaAviso, True) & ResourceStringDecoder.GetString(1884967349), False)
                ElseIf SupervisarRegistro = 1 And SupervisarPaso = 0 Then
                    intConexion.Ejecutar(ResourceStringDecoder.GetString(1884966982) & Empresa & ResourceStringDecoder.GetString(1884949069) & IndiceLineaFlujoTrabajo & ResourceStringDecoder.GetString(1884949069) & IndiceDocumentoModelo & ResourceStringDecoder.GetString(1884949069) & CInt(TipoDocumentoModelo) & ResourceStringDecoder.GetString(1884949069) & IndiceProcesoLineaFlujoTrabajo & ResourceStringDecoder.GetString(1884952603) & MySqlHelper.EscapeString(Usuarios) & ResourceStringDecoder.GetString(1884959471) & MySqlHelper.EscapeString(IndicesUsuarios) & ResourceStringDecoder.GetString(1884967399) & AppUtilities.FormatDateTime(FechaAviso, True) & ResourceStringDecoder.GetString(1884967414) & IndicePasoFlujoTrabajo & ResourceStringDecoder.GetString(1884949069) & AppUtilities.FormatDateTime(FechaAviso, True) & ResourceStringDecoder.GetString(1884967360) & IndiceProcesoLineaFlujoTrabajo & ResourceStringDecoder.GetString(1884967334) & AppUtilities.FormatDateTime(FechaAviso, True) & ResourceStringDecoder.GetString(1884967349), False)
                ElseIf SupervisarRegistro = 0 And SupervisarPaso = 1 Then
                    ' Step-only leaves out the segment that starts with the 1884967334 string and
                    ' its date, and keeps the other three date segments.
                    intConexion.Ejecutar(ResourceStringDecoder.GetString(1884966982) & Empresa & ResourceStringDecoder.GetString(1884949069) & IndiceLineaFlujoTrabajo & ResourceStringDecoder.GetString(1884949069) & IndiceDocumentoModelo & ResourceStringDecoder.GetString(1884949069) & CInt(TipoDocumentoModelo) & ResourceStringDecoder.GetString(1884949069) & IndiceProcesoLineaFlujoTrabajo & ResourceStringDecoder.GetString(1884952603) & MySqlHelper.EscapeString(Usuarios) & ResourceStringDecoder.GetString(1884959471) & MySqlHelper.EscapeString(IndicesUsuarios) & ResourceStringDecoder.GetString(1884967399) & AppUtilities.FormatDateTime(FechaAviso, True) & ResourceStringDecoder.GetString(1884967414) & IndicePasoFlujoTrabajo & ResourceStringDecoder.GetString(1884949069) & AppUtilities.FormatDateTime(FechaAviso, True) & ResourceStringDecoder.GetString(1884967360) & IndiceProcesoLineaFlujoTrabajo & ResourceStringDecoder.GetString(1884959662) & AppUtilities.FormatDateTime(FechaAviso, True) & ResourceStringDecoder.GetString(1884967349), False)
                End If
            End If
        End If

        ' The result doesn't depend on what the calls above returned. Callers get True whenever no
        ' exception escapes.
        Return True
    End Function
    ''' <summary>
    ''' Removes the agenda entry for the current step index, the same call GuardarPaso makes when
    ''' the step isn't scheduled.
    ''' </summary>
    Public Sub QuitarProgramacion()
        intConexion.BorrarAgenda(IndiceProcesoLineaFlujoTrabajo, dcTipoObjeto.PasoFlujoTrabajo)
    End Sub

#End Region

End Class
