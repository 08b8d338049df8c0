' Records workflow activities of several kinds (notices, e-mail sends, notes or messages,
' notifications, suspensions and documentation) as rows of an activity table, each tied to a
' freshly created workflow step. Every public method follows the same sequence: it overwrites the
' shared step fields (IndiceActividad, TipoActividad, Estado, PasoProcesado, _activityPending),
' moves IndiceProcesoLineaFlujoTrabajo into IndiceRegistroAnterior and zeroes it, then calls
' SaveCurrentStep and ConcluirPaso(True). After that it fills rows through intConexion.Consultar,
' ValoresPredeterminados and Guardar. The notice methods, and the message case of
' GenerarActividadNotaMensaje, then pass the saved activity index to ProgramarAgenda. Because the
' step fields are shared, each call leaves the object describing the step it just created, so
' calls are not independent of one another.
Partial Public Class clsLineaFlujoTrabajo
    Implements IDisposable

    ''' <summary>
    ''' Creates a notice for IndiceUsuario. Unlike the other notice methods, it closes the step as
    ''' Declinado rather than Autorizado, and it has no early exit when IndiceUsuario is zero.
    ''' </summary>
    Public Sub GenerarAvisoConclusionLaborVenta(ByVal Mensaje As String, ByVal IndiceUsuario As Long)

        ' Read once so the saved step and the agenda entry at the end carry the same server
        ' timestamp.
        Dim intFechaServidor As Date = intConexion.HoraServidor
        Dim iR As DataRow
        Dim intIndiceActividad As Long
        Dim strHipervinculo As String

        ' Resets the step fields before saving. PasoProcesado = 1 and _activityPending = True are
        ' passed or kept as state for the step about to be stored.
        IndiceActividad = 0
        TipoActividad = Estructuras.acTipoActividad.Aviso
        Estado = Estructuras.flEstadoPaso.Declinado
        PasoProcesado = 1
        _activityPending = True
        ' Must be copied before the next line zeroes it; reversing the two lines would store 0 as
        ' the previous record.
        IndiceRegistroAnterior = IndiceProcesoLineaFlujoTrabajo
        IndiceProcesoLineaFlujoTrabajo = 0

        ' Persists the new step with the state just set. It and ConcluirPaso must both run before
        ' the row is built, because the row reads IndiceProcesoLineaFlujoTrabajo afterwards.
        SaveCurrentStep(False, intFechaServidor, Estado, PasoProcesado, 0)

        'Concluir el paso
        ConcluirPaso(True)

        'Generar Aviso
        'Actividad
        Using intActividad As DataTable = intConexion.Consultar("adActividadFlujoTrabajo", ResourceStringDecoder.GetString(1884972214), True, True)
            ' The row is added to the table first, so ValoresPredeterminados fills defaults on a
            ' row that already belongs to intActividad. Any column not set below keeps those
            ' defaults.
            iR = intActividad.NewRow
            intActividad.Rows.Add(iR)
            intConexion.ValoresPredeterminados(intActividad, iR)
            ' Read here, after SaveCurrentStep and ConcluirPaso, so the row gets whatever value
            ' those calls leave in the field rather than the zero set above.
            iR.Item("IndiceProcesoLineaFlujoTrabajo") = IndiceProcesoLineaFlujoTrabajo
            iR.Item("TipoObjeto") = Estructuras.dcTipoObjeto.PasoFlujoTrabajo
            ' Mid keeps at most the first 500 characters: a 620-character combined text is cut to
            ' 500, and a 40-character one is stored whole.
            iR.Item("Descripcion") = Mid(DataQueries.FormatLongMessage(TipoDocumentoModelo) & " " & EtiquetaAgenda & " " & Mensaje, 1, 500)
            iR.Item("IndiceUsuarioResponsable") = IndiceUsuario
            iR.Item("EstadoPaso") = Estructuras.flEstadoPaso.SinEstado
            iR.Item("IndiceUsuarioImplico") = SecurityProbe.CurrentUser.ID
            ' Destinatario and Notificador (below) are both looked up from the user index, while
            ' Notificado holds the current user's name.
            iR.Item("Destinatario") = DataQueries.GetTrimmedNameById(intConexion, IndiceUsuario)
            iR.Item("IndiceNotificado") = IndiceUsuario
            iR.Item("Notificado") = SecurityProbe.CurrentUser.Nombre

            ' Reads back the value just stored in IndiceNotificado, so it resolves the same user
            ' as Destinatario.
            iR.Item("Notificador") = DataQueries.GetTrimmedNameById(intConexion, iR.Item("IndiceNotificado"))

            ' Saves the table under the same decoded name used in Consultar above. The activity
            ' index is read only after this call, from the saved row.
            intConexion.Guardar(ResourceStringDecoder.GetString(1884972214), True)
            intIndiceActividad = iR.Item("IndiceActividad")

            ' Builds the agenda link from the notified user index: for user 42 the result is
            ' "vis/42.adm".
            strHipervinculo = "vis/" & CStr(iR.Item("IndiceNotificado")) & ".adm"
            iR = Nothing
        End Using
        ' Runs after the Using block has disposed the table, which is why the index and link were
        ' copied into locals inside it.
        intConexion.ProgramarAgenda(Empresa, intIndiceActividad, Estructuras.dcTipoObjeto.Aviso, intFechaServidor, strHipervinculo, EtiquetaAgenda, 3, TipoDocumentoModelo, Estructuras.dcTipoObjeto.Aviso, IndiceCliente)
    End Sub

    ''' <summary>
    ''' Creates a notice for the current user. If there is no current user (ID 0), it returns before
    ''' touching any shared step field.
    ''' </summary>
    Public Sub GenerarAvisoUsuarioActual(ByVal Mensaje As String)
        Dim intIndiceUsuario As Long = SecurityProbe.CurrentUser.ID

        ' Exiting here leaves the step state exactly as it was, since the resets come later.
        If intIndiceUsuario = 0 Then
            Exit Sub
        End If

        Dim intFechaServidor As Date = intConexion.HoraServidor
        Dim iR As DataRow
        Dim intIndiceActividad As Long
        Dim strHipervinculo As String

        IndiceActividad = 0
        TipoActividad = Estructuras.acTipoActividad.Aviso
        Estado = Estructuras.flEstadoPaso.Autorizado
        PasoProcesado = 1
        _activityPending = True
        IndiceRegistroAnterior = IndiceProcesoLineaFlujoTrabajo
        IndiceProcesoLineaFlujoTrabajo = 0

        SaveCurrentStep(False, intFechaServidor, Estado, PasoProcesado, 0)

        'Concluir el paso
        ConcluirPaso(True)

        'Generar Aviso
        'Actividad
        Using intActividad As DataTable = intConexion.Consultar("adActividadFlujoTrabajo", ResourceStringDecoder.GetString(1884972214), True, True)
            iR = intActividad.NewRow
            intActividad.Rows.Add(iR)
            intConexion.ValoresPredeterminados(intActividad, iR)
            iR.Item("IndiceProcesoLineaFlujoTrabajo") = IndiceProcesoLineaFlujoTrabajo
            iR.Item("TipoObjeto") = Estructuras.dcTipoObjeto.PasoFlujoTrabajo
            iR.Item("Descripcion") = Mid(DataQueries.FormatLongMessage(TipoDocumentoModelo) & " " & EtiquetaAgenda & " " & Mensaje, 1, 500)
            ' Stored as the short literal -14S. The recipient text on the Destinatario line uses
            ' the same number, 14, in its message lookup.
            iR.Item("IndiceUsuarioResponsable") = -14S
            iR.Item("EstadoPaso") = Estructuras.flEstadoPaso.SinEstado
            iR.Item("IndiceUsuarioImplico") = SecurityProbe.CurrentUser.ID
            iR.Item("Destinatario") = AppUtilities.GetMessage(ResourceStringDecoder.GetString(1884972144), ResourceStringDecoder.GetString(1884972100), 14, "")
            iR.Item("IndiceNotificado") = intIndiceUsuario
            iR.Item("Notificado") = SecurityProbe.CurrentUser.Nombre

            ' Resolves the name from the current user's index, stored just above in
            ' IndiceNotificado.
            iR.Item("Notificador") = DataQueries.GetTrimmedNameById(intConexion, iR.Item("IndiceNotificado"))

            intConexion.Guardar(ResourceStringDecoder.GetString(1884972214), True)
            intIndiceActividad = iR.Item("IndiceActividad")

            strHipervinculo = "vis/" & CStr(iR.Item("IndiceNotificado")) & ".adm"
            iR = Nothing
        End Using
        ' Scheduled after the table is disposed, using the index and link copied out inside the
        ' block.
        intConexion.ProgramarAgenda(Empresa, intIndiceActividad, Estructuras.dcTipoObjeto.Aviso, intFechaServidor, strHipervinculo, EtiquetaAgenda, 3, TipoDocumentoModelo, Estructuras.dcTipoObjeto.Aviso, IndiceCliente)
    End Sub

    ''' <summary>
    ''' Same as GenerarAvisoUsuarioActual, but the notified user comes from IndiceUsuario. A zero
    ''' index exits before any state changes.
    ''' </summary>
    Public Sub GenerarAvisoUsuario(ByVal Mensaje As String, ByVal IndiceUsuario As Long)
        If IndiceUsuario = 0 Then
            Exit Sub
        End If

        Dim intFechaServidor As Date = intConexion.HoraServidor
        Dim iR As DataRow
        Dim intIndiceActividad As Long
        Dim strHipervinculo As String

        IndiceActividad = 0
        TipoActividad = Estructuras.acTipoActividad.Aviso
        Estado = Estructuras.flEstadoPaso.Autorizado
        PasoProcesado = 1
        _activityPending = True
        IndiceRegistroAnterior = IndiceProcesoLineaFlujoTrabajo
        IndiceProcesoLineaFlujoTrabajo = 0

        SaveCurrentStep(False, intFechaServidor, Estado, PasoProcesado, 0)

        'Concluir el paso
        ConcluirPaso(True)

        'Generar Aviso
        'Actividad
        Using intActividad As DataTable = intConexion.Consultar("adActividadFlujoTrabajo", ResourceStringDecoder.GetString(1884972214), True, True)
            iR = intActividad.NewRow
            intActividad.Rows.Add(iR)
            intConexion.ValoresPredeterminados(intActividad, iR)
            iR.Item("IndiceProcesoLineaFlujoTrabajo") = IndiceProcesoLineaFlujoTrabajo
            iR.Item("TipoObjeto") = Estructuras.dcTipoObjeto.PasoFlujoTrabajo
            iR.Item("Descripcion") = Mid(DataQueries.FormatLongMessage(TipoDocumentoModelo) & " " & EtiquetaAgenda & " " & Mensaje, 1, 500)
            iR.Item("IndiceUsuarioResponsable") = -14S
            iR.Item("EstadoPaso") = Estructuras.flEstadoPaso.SinEstado
            iR.Item("IndiceUsuarioImplico") = SecurityProbe.CurrentUser.ID
            iR.Item("Destinatario") = AppUtilities.GetMessage(ResourceStringDecoder.GetString(1884972144), ResourceStringDecoder.GetString(1884972100), 14, "")
            ' Takes the caller's index, while IndiceUsuarioImplico below still records the current
            ' user.
            iR.Item("IndiceNotificado") = IndiceUsuario
            iR.Item("Notificado") = SecurityProbe.CurrentUser.Nombre

            iR.Item("Notificador") = DataQueries.GetTrimmedNameById(intConexion, iR.Item("IndiceNotificado"))

            intConexion.Guardar(ResourceStringDecoder.GetString(1884972214), True)

            intIndiceActividad = iR.Item("IndiceActividad")

            strHipervinculo = "vis/" & CStr(iR.Item("IndiceNotificado")) & ".adm"
            iR = Nothing
        End Using
        ' Link and index come from the row saved above, for example "vis/7.adm" when IndiceUsuario
        ' is 7.
        intConexion.ProgramarAgenda(Empresa, intIndiceActividad, Estructuras.dcTipoObjeto.Aviso, intFechaServidor, strHipervinculo, EtiquetaAgenda, 3, TipoDocumentoModelo, Estructuras.dcTipoObjeto.Aviso, IndiceCliente)
    End Sub


    ''' <summary>
    ''' Creates a notice for the current user, scheduled at mFechaProgramacion instead of the server
    ''' time. It exits early when there is no current user.
    ''' </summary>
    Public Sub GenerarAvisoAsignadoDocumento(ByVal Mensaje As String, ByVal mFechaProgramacion As Date)
        Dim intIndiceUsuario As Long = SecurityProbe.CurrentUser.ID

        If intIndiceUsuario = 0 Then
            Exit Sub
        End If

        Dim iR As DataRow
        Dim intIndiceActividad As Long

        IndiceActividad = 0
        TipoActividad = Estructuras.acTipoActividad.Aviso
        Estado = Estructuras.flEstadoPaso.Autorizado
        PasoProcesado = 1
        _activityPending = True
        IndiceRegistroAnterior = IndiceProcesoLineaFlujoTrabajo
        IndiceProcesoLineaFlujoTrabajo = 0

        ' The step is saved with the caller's date, not intConexion.HoraServidor, so a future
        ' mFechaProgramacion gives the step that date.
        SaveCurrentStep(False, mFechaProgramacion, Estado, PasoProcesado, 0)

        'Concluir el paso
        ConcluirPaso(True)

        'Generar Aviso
        'Actividad
        Using intActividad As DataTable = intConexion.Consultar("adActividadFlujoTrabajo", ResourceStringDecoder.GetString(1884972214), True, True)
            iR = intActividad.NewRow
            intActividad.Rows.Add(iR)
            intConexion.ValoresPredeterminados(intActividad, iR)
            iR.Item("IndiceProcesoLineaFlujoTrabajo") = IndiceProcesoLineaFlujoTrabajo
            iR.Item("TipoObjeto") = Estructuras.dcTipoObjeto.PasoFlujoTrabajo
            iR.Item("Descripcion") = Mid(DataQueries.FormatLongMessage(TipoDocumentoModelo) & " " & EtiquetaAgenda & " " & Mensaje, 1, 500)
            ' Unlike the other notices, IndiceNotificado is never assigned here, so the column
            ' keeps whatever ValoresPredeterminados put in it.
            iR.Item("EstadoPaso") = Estructuras.flEstadoPaso.SinEstado

            ' Stored as -15S, matching the 15 used in the two message lookups for Destinatario and
            ' Notificador.
            iR.Item("IndiceUsuarioResponsable") = -15S
            iR.Item("IndiceUsuarioImplico") = SecurityProbe.CurrentUser.ID
            iR.Item("Destinatario") = AppUtilities.GetMessage(ResourceStringDecoder.GetString(1884972144), ResourceStringDecoder.GetString(1884972100), 15, "")
            iR.Item("Notificado") = SecurityProbe.CurrentUser.Nombre

            iR.Item("Notificador") = AppUtilities.GetMessage(ResourceStringDecoder.GetString(1884972144), ResourceStringDecoder.GetString(1884972100), 15, "")

            intConexion.Guardar(ResourceStringDecoder.GetString(1884972214), True)

            intIndiceActividad = iR.Item("IndiceActividad")
            iR = Nothing
        End Using

        ' Passes UsuariosProgramados in the argument position where the other notices pass the
        ' "vis/…" link, together with mFechaProgramacion as the agenda date.
        intConexion.ProgramarAgenda(Empresa, intIndiceActividad, Estructuras.dcTipoObjeto.Aviso, mFechaProgramacion, UsuariosProgramados, EtiquetaAgenda, 3, TipoDocumentoModelo, Estructuras.dcTipoObjeto.Aviso, IndiceCliente)
    End Sub

    ''' <summary>
    ''' Records one e-mail activity row per usable entry in DireccionCorreo after closing an
    ''' EnvioCFD step. All rows are saved in a single Guardar call.
    ''' </summary>
    Public Sub GenerarActividadCorreoCFD(ByVal NombreCorreo() As String, ByVal DireccionCorreo() As String)
        Dim intFechaServidor As Date = intConexion.HoraServidor
        Dim iR As DataRow
        Dim x As Integer

        IndiceActividad = 0
        TipoActividad = Estructuras.acTipoActividad.EnvioCFD
        Estado = Estructuras.flEstadoPaso.Autorizado
        PasoProcesado = 1
        _activityPending = True
        IndiceRegistroAnterior = IndiceProcesoLineaFlujoTrabajo
        IndiceProcesoLineaFlujoTrabajo = 0

        SaveCurrentStep(False, intFechaServidor, Estado, PasoProcesado, 0)

        'Concluir el paso
        ConcluirPaso(True)

        ' Opened with a literal table name and False as the third argument, unlike the decoded
        ' names and True used by the notice methods.
        Using intActividad As DataTable = intConexion.Consultar("adActividadFlujoTrabajo", "adActividadFlujoTrabajoCorreo", False, True)

            ' NombreCorreo is indexed with the same x, so it must have at least as many entries as
            ' DireccionCorreo.
            For x = 0 To DireccionCorreo.Length - 1
                ' Entries that are Nothing or empty are skipped. With three addresses where the
                ' second is empty and the third is Nothing, only one row is added.
                If Not DireccionCorreo(x) Is Nothing Then
                    If DireccionCorreo(x).Length > 0 Then
                        ' A missing or empty name falls back to the address. The array is a
                        ' reference, so the caller sees this replacement in its own array.
                        If NombreCorreo(x) Is Nothing OrElse NombreCorreo(x).Length = 0 Then
                            NombreCorreo(x) = DireccionCorreo(x)
                        End If
                        iR = intActividad.NewRow
                        intActividad.Rows.Add(iR)
                        intConexion.ValoresPredeterminados(intActividad, iR)
                        iR.Item("IndiceProcesoLineaFlujoTrabajo") = IndiceProcesoLineaFlujoTrabajo
                        iR.Item("TipoObjeto") = Estructuras.dcTipoObjeto.PasoFlujoTrabajo
                        iR.Item("Descripcion") = Mid(DataQueries.FormatLongMessage(TipoDocumentoModelo) & " " & EtiquetaAgenda & " " & AppUtilities.GetMessage(ResourceStringDecoder.GetString(1884972144), ResourceStringDecoder.GetString(1884972100), 14, ""), 1, 500)
                        ' Stores the entry's position in the arrays; positions of skipped entries
                        ' are not reused, so if entry 0 is skipped the first row gets 1.
                        iR.Item("IndiceUsuarioResponsable") = x
                        ' These rows are stored as Autorizado, while the notice rows start as
                        ' SinEstado.
                        iR.Item("EstadoPaso") = Estructuras.flEstadoPaso.Autorizado
                        iR.Item("IndiceUsuarioImplico") = SecurityProbe.CurrentUser.ID
                        iR.Item("DireccionCorreo") = DireccionCorreo(x)
                        iR.Item("Destinatario") = NombreCorreo(x)
                        iR.Item("IndiceNotificado") = SecurityProbe.CurrentUser.ID
                        iR.Item("Notificado") = SecurityProbe.CurrentUser.Nombre

                        iR.Item("Notificador") = DataQueries.GetTrimmedNameById(intConexion, iR.Item("IndiceNotificado"))
                        iR = Nothing
                    End If
                End If
            Next

            ' Saves every added row at once. If every address was skipped, it runs with no new
            ' rows.
            intConexion.Guardar("adActividadFlujoTrabajoCorreo", True)
        End Using

    End Sub

    ''' <summary>
    ''' Records e-mail activity rows for a manual message. Each row carries IndiceCorreo and the
    ''' Observaciones text, and the step is closed as MensajeCorreoManual.
    ''' </summary>
    Public Sub GenerarActividadCorreoManual(ByVal NombreCorreo() As String, ByVal DireccionCorreo() As String, ByVal IndiceCorreo As Long, ByVal Observaciones As String)
        Dim intFechaServidor As Date = intConexion.HoraServidor
        Dim iR As DataRow
        Dim x As Integer

        IndiceActividad = 0
        TipoActividad = Estructuras.acTipoActividad.MensajeCorreoManual
        Estado = Estructuras.flEstadoPaso.Autorizado
        PasoProcesado = 1
        _activityPending = True
        IndiceRegistroAnterior = IndiceProcesoLineaFlujoTrabajo
        IndiceProcesoLineaFlujoTrabajo = 0

        SaveCurrentStep(False, intFechaServidor, Estado, PasoProcesado, 0)

        'Concluir el paso
        ConcluirPaso(True)

        Using intActividad As DataTable = intConexion.Consultar("adActividadFlujoTrabajo", "adActividadFlujoTrabajoCorreo", False, True)

            For x = 0 To DireccionCorreo.Length - 1
                If Not DireccionCorreo(x) Is Nothing Then
                    If DireccionCorreo(x).Length > 0 Then
                        ' Checks only whether the whole name array is empty. The replacement
                        ' rebinds the local parameter, so the caller's array is not changed.
                        If NombreCorreo.Length = 0 Then
                            NombreCorreo = DireccionCorreo
                        End If
                        iR = intActividad.NewRow
                        intActividad.Rows.Add(iR)
                        intConexion.ValoresPredeterminados(intActividad, iR)
                        iR.Item("IndiceProcesoLineaFlujoTrabajo") = IndiceProcesoLineaFlujoTrabajo
                        iR.Item("TipoObjeto") = Estructuras.dcTipoObjeto.PasoFlujoTrabajo
                        iR.Item("Descripcion") = Mid(DataQueries.FormatLongMessage(TipoDocumentoModelo) & " " & EtiquetaAgenda & " " & AppUtilities.GetMessage(ResourceStringDecoder.GetString(1884972144), ResourceStringDecoder.GetString(1884972100), 14, ""), 1, 500)
                        ' Every row gets the same IndiceCorreo, unlike the CFD variant, which
                        ' stores the loop position.
                        iR.Item("IndiceUsuarioResponsable") = IndiceCorreo
                        iR.Item("EstadoPaso") = Estructuras.flEstadoPaso.Autorizado
                        iR.Item("IndiceUsuarioImplico") = SecurityProbe.CurrentUser.ID
                        iR.Item("DireccionCorreo") = DireccionCorreo(x)
                        ' The caller's observations go into Destinatario, cut to at most 500
                        ' characters by Mid.
                        iR.Item("Destinatario") = Mid(Observaciones, 1, 500)
                        iR.Item("IndiceNotificado") = SecurityProbe.CurrentUser.ID
                        iR.Item("Notificado") = SecurityProbe.CurrentUser.Nombre

                        iR.Item("Notificador") = DataQueries.GetTrimmedNameById(intConexion, iR.Item("IndiceNotificado"))
                    End If
                End If
            Next


            ' One save covers all rows added in the loop.
            intConexion.Guardar("adActividadFlujoTrabajoCorreo", True)
        End Using

    End Sub

    ''' <summary>
    ''' Creates a note or message activity of the caller's type and returns its saved index. Only
    ''' the Mensaje type is also put on the agenda.
    ''' </summary>
    Public Function GenerarActividadNotaMensaje(ByVal Mensaje As String, ByVal intFechaProgramacion As Date, ByVal mIndiceUsuario As Long, ByVal mTipoActividad As Estructuras.acTipoActividad, ByVal Opciones() As Byte) As Long
        IndiceActividad = 0
        TipoActividad = mTipoActividad
        Estado = Estructuras.flEstadoPaso.Autorizado
        PasoProcesado = 1
        _activityPending = True
        IndiceRegistroAnterior = IndiceProcesoLineaFlujoTrabajo
        IndiceProcesoLineaFlujoTrabajo = 0

        ' intFechaProgramacion serves as the step date here and is also written to the row's
        ' FechaProgramacion.
        SaveCurrentStep(False, intFechaProgramacion, Estado, PasoProcesado, 0)

        'Concluir el paso
        ConcluirPaso(True)

        Dim intIndiceActividad As Long
        Dim strHipervinculo As String

        ' Uses a different decoded table name from the notice methods; the same name is reused in
        ' Guardar below.
        Using intActividad As DataTable = intConexion.Consultar("adActividadFlujoTrabajo", ResourceStringDecoder.GetString(1884972342), True, True)

            Dim iR As DataRow = intActividad.NewRow
            intActividad.Rows.Add(iR)
            intConexion.ValoresPredeterminados(intActividad, iR)

            iR.Item("IndiceProcesoLineaFlujoTrabajo") = IndiceProcesoLineaFlujoTrabajo
            iR.Item("TipoObjeto") = Estructuras.dcTipoObjeto.PasoFlujoTrabajo
            ' Only the caller's text is stored, cut to 500 characters, without the model and
            ' agenda prefix the notices add.
            iR.Item("Descripcion") = Mid(Mensaje, 1, 500)
            iR.Item("EstadoPaso") = Estructuras.flEstadoPaso.SinEstado
            iR.Item("IndiceUsuarioImplico") = SecurityProbe.CurrentUser.ID
            iR.Item("IndiceNotificado") = mIndiceUsuario
            iR.Item("FechaProgramacion") = intFechaProgramacion
            iR.Item("Notificado") = SecurityProbe.CurrentUser.Nombre
            iR.Item("Notificador") = DataQueries.GetTrimmedNameById(intConexion, mIndiceUsuario)
            iR.Item("TipoActividad") = TipoActividad
            iR.Item("IndiceDocumentoModelo") = IndiceDocumentoModelo
            iR.Item("TipoDocumentoModelo") = TipoDocumentoModelo
            ' Opciones must hold at least three bytes; elements 0, 1 and 2 map to the three option
            ' columns in that order.
            iR.Item("OpcionProtegerCodigo") = Opciones(0)
            iR.Item("OpcionRequiereCodigo") = Opciones(1)
            iR.Item("OpcionAutorizacionImplicito") = Opciones(2)

            intConexion.Guardar(ResourceStringDecoder.GetString(1884972342), True)

            intIndiceActividad = iR.Item("IndiceActividad")
            ' Built from the parameter directly: mIndiceUsuario 42 gives "vis/42.adm".
            strHipervinculo = "vis/" & mIndiceUsuario & ".adm"
            iR = Nothing
        End Using

        ' Any type other than Mensaje falls through with no agenda entry, but its activity is
        ' still saved and returned.
        Select Case mTipoActividad
            Case Estructuras.acTipoActividad.Mensaje
                intConexion.ProgramarAgenda(Empresa, intIndiceActividad, Estructuras.dcTipoObjeto.Mensaje, intFechaProgramacion, strHipervinculo, EtiquetaAgenda, 3, TipoDocumentoModelo, Estructuras.dcTipoObjeto.Mensaje, IndiceCliente)
        End Select

        ' Returns the index read from the saved row.
        GenerarActividadNotaMensaje = intIndiceActividad
    End Function

    ''' <summary>
    ''' Records a notification activity for the current user and returns its saved index. Nothing is
    ''' put on the agenda.
    ''' </summary>
    Public Function GenerarActividadNotificacion(ByVal Mensaje As String) As Long
        Dim intFechaServidor As Date = intConexion.HoraServidor
        Dim iR As DataRow
        Dim intIndiceActividad As Long

        IndiceActividad = 0
        TipoActividad = Estructuras.acTipoActividad.EnvioNotificacion
        Estado = Estructuras.flEstadoPaso.Autorizado
        PasoProcesado = 1
        _activityPending = True
        IndiceRegistroAnterior = IndiceProcesoLineaFlujoTrabajo
        IndiceProcesoLineaFlujoTrabajo = 0

        SaveCurrentStep(False, intFechaServidor, Estado, PasoProcesado, 0)

        'Concluir el paso
        ConcluirPaso(True)

        Using intActividad As DataTable = intConexion.Consultar("adActividadFlujoTrabajo", ResourceStringDecoder.GetString(1884972342), True, True)

            iR = intActividad.NewRow
            intActividad.Rows.Add(iR)
            intConexion.ValoresPredeterminados(intActividad, iR)
            iR.Item("IndiceProcesoLineaFlujoTrabajo") = IndiceProcesoLineaFlujoTrabajo
            iR.Item("TipoObjeto") = Estructuras.dcTipoObjeto.PasoFlujoTrabajo
            iR.Item("Descripcion") = Mid(Mensaje, 1, 500)
            iR.Item("EstadoPaso") = Estructuras.flEstadoPaso.Autorizado
            iR.Item("IndiceUsuarioImplico") = SecurityProbe.CurrentUser.ID
            ' The current user is both the notified user and, by name, Notificado and Notificador.
            iR.Item("IndiceNotificado") = SecurityProbe.CurrentUser.ID
            iR.Item("Notificado") = SecurityProbe.CurrentUser.Nombre
            iR.Item("Notificador") = SecurityProbe.CurrentUser.Nombre
            iR.Item("TipoActividad") = TipoActividad
            iR.Item("IndiceDocumentoModelo") = IndiceDocumentoModelo
            iR.Item("TipoDocumentoModelo") = TipoDocumentoModelo

            intConexion.Guardar(ResourceStringDecoder.GetString(1884972342), True)
            intIndiceActividad = iR.Item("IndiceActividad")
            iR = Nothing
        End Using

        ' Returns the index read after Guardar.
        GenerarActividadNotificacion = intIndiceActividad
    End Function

    ''' <summary>
    ''' Deactivates earlier processes, then records a SuspensionProceso activity and returns its
    ''' saved index.
    ''' </summary>
    Public Function GenerarActividadSuspension() As Long
        Dim intFechaServidor As Date

        ' Runs before the step fields are reset, so it still sees the previous step's
        ' IndiceProcesoLineaFlujoTrabajo and other state.
        DesactivarProcesosAnteriores(Estructuras.flEstadoPaso.Autorizado)


        ' Server time is read only after the deactivation call, so the new step is stamped after
        ' it finishes.
        intFechaServidor = intConexion.HoraServidor
        Dim iR As DataRow
        Dim intIndiceActividad As Long

        IndiceActividad = 0
        TipoActividad = Estructuras.acTipoActividad.SuspensionProceso
        Estado = Estructuras.flEstadoPaso.Autorizado
        PasoProcesado = 1
        _activityPending = True
        IndiceRegistroAnterior = IndiceProcesoLineaFlujoTrabajo
        IndiceProcesoLineaFlujoTrabajo = 0

        SaveCurrentStep(False, intFechaServidor, Estado, PasoProcesado, 0)

        'Concluir el paso
        ConcluirPaso(True)

        Using intActividad As DataTable = intConexion.Consultar("adActividadFlujoTrabajo", ResourceStringDecoder.GetString(1884972342), True, True)

            iR = intActividad.NewRow
            intActividad.Rows.Add(iR)
            intConexion.ValoresPredeterminados(intActividad, iR)
            iR.Item("IndiceProcesoLineaFlujoTrabajo") = IndiceProcesoLineaFlujoTrabajo
            iR.Item("TipoObjeto") = Estructuras.dcTipoObjeto.PasoFlujoTrabajo
            ' The description comes from a decoded resource string rather than a caller message,
            ' cut to 500 characters.
            iR.Item("Descripcion") = Mid(ResourceStringDecoder.GetString(1884972301), 1, 500)
            iR.Item("EstadoPaso") = Estructuras.flEstadoPaso.Autorizado
            iR.Item("IndiceUsuarioImplico") = SecurityProbe.CurrentUser.ID
            iR.Item("IndiceNotificado") = SecurityProbe.CurrentUser.ID
            iR.Item("Notificado") = SecurityProbe.CurrentUser.Nombre
            iR.Item("Notificador") = SecurityProbe.CurrentUser.Nombre
            iR.Item("TipoActividad") = TipoActividad
            iR.Item("IndiceDocumentoModelo") = IndiceDocumentoModelo
            iR.Item("TipoDocumentoModelo") = TipoDocumentoModelo

            intConexion.Guardar(ResourceStringDecoder.GetString(1884972342), True)
            intIndiceActividad = iR.Item("IndiceActividad")
            iR = Nothing
        End Using

        ' Returns the index of the suspension row just saved.
        GenerarActividadSuspension = intIndiceActividad
    End Function

    ''' <summary>
    ''' Records a documentation activity with the caller's text for the current user and returns its
    ''' saved index, without scheduling it.
    ''' </summary>
    Public Function GenerarActividadDocumentacion(ByVal Mensaje As String) As Long
        Dim intFechaServidor As Date
        Dim iR As DataRow
        Dim intIndiceActividad As Long

        intFechaServidor = intConexion.HoraServidor
        IndiceActividad = 0
        TipoActividad = Estructuras.acTipoActividad.Documentacion
        Estado = Estructuras.flEstadoPaso.Autorizado
        PasoProcesado = 1
        _activityPending = True
        IndiceRegistroAnterior = IndiceProcesoLineaFlujoTrabajo
        IndiceProcesoLineaFlujoTrabajo = 0

        SaveCurrentStep(False, intFechaServidor, Estado, PasoProcesado, 0)

        'Concluir el paso
        ConcluirPaso(True)

        Using intActividad As DataTable = intConexion.Consultar("adActividadFlujoTrabajo", ResourceStringDecoder.GetString(1884972342), True, True)

            iR = intActividad.NewRow
            intActividad.Rows.Add(iR)
            intConexion.ValoresPredeterminados(intActividad, iR)
            iR.Item("IndiceProcesoLineaFlujoTrabajo") = IndiceProcesoLineaFlujoTrabajo
            iR.Item("TipoObjeto") = Estructuras.dcTipoObjeto.PasoFlujoTrabajo
            ' Message longer than 500 characters is cut; 800 characters become the first 500.
            iR.Item("Descripcion") = Mid(Mensaje, 1, 500)
            iR.Item("EstadoPaso") = Estructuras.flEstadoPaso.Autorizado
            iR.Item("IndiceUsuarioImplico") = SecurityProbe.CurrentUser.ID
            iR.Item("IndiceNotificado") = SecurityProbe.CurrentUser.ID
            iR.Item("Notificado") = SecurityProbe.CurrentUser.Nombre
            iR.Item("Notificador") = SecurityProbe.CurrentUser.Nombre
            iR.Item("TipoActividad") = TipoActividad
            iR.Item("IndiceDocumentoModelo") = IndiceDocumentoModelo
            iR.Item("TipoDocumentoModelo") = TipoDocumentoModelo

            intConexion.Guardar(ResourceStringDecoder.GetString(1884972342), True)
            intIndiceActividad = iR.Item("IndiceActividad")
            iR = Nothing
        End Using

        ' Returns the index read from the saved row.
        GenerarActividadDocumentacion = intIndiceActividad
    End Function

End Class
