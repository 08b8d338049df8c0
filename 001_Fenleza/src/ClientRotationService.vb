''' <summary>
''' Picks the next user in a round-robin rotation for a client and opens a new workflow document
''' assigned to that user. The single method reads the rotation settings for the company, flow,
''' rotation and configuration, then stops early if rotation is off, if the template flow or group
''' is zero, or if a lookup by company, client and template flow finds any row. Otherwise it loads
''' the rotation's members, chooses the one after the last assigned user, and stores that choice. It
''' then inserts the document, starts and advances its workflow line, and adds a system notification
''' activity. Every read and write goes through the passed connection, in that order.
''' </summary>
Module ClientRotationService

    Public Sub AsignarRotacionCliente(ByVal indiceEmpresa As Long, ByVal flujo As DrataLor.Estructuras.flFlujoTrabajo, ByVal rotacion As DrataLor.Estructuras.grRotacionCliente, ByVal indiceCliente As Long, ByVal indiceConfiguracion As Long, ByVal identificador As String, ByVal conexion As DrataLor.clsConexion)

        Dim rotacionActiva As Boolean
        Dim ultimoUsuario As Long
        Dim flujoPlantilla As DrataLor.Estructuras.flFlujoTrabajo
        Dim indiceGrupo As Long
        Dim indiceRotacion As Long

        ' Only the first row of the settings lookup is used. With no rows the method returns
        ' before touching anything.
        Using tabla As DataTable = conexion.Consultar(StringDecoder.GetString(-943490270) & indiceEmpresa & StringDecoder.GetString(-943669785) & flujo & StringDecoder.GetString(-943670263) & rotacion & StringDecoder.GetString(-943490187) & indiceConfiguracion, True)
            If tabla.Rows.Count = 0 Then
                Exit Sub
            Else
                Dim fila As DataRow = tabla.Rows(0)
                ' The stored flag is converted to a byte, and only a value of exactly 1 counts as
                ' active.
                rotacionActiva = CByte(fila.Item(StringDecoder.GetString(-943718184))) = 1
                ultimoUsuario = fila.Item(StringDecoder.GetString(-943698694))
                flujoPlantilla = fila.Item(StringDecoder.GetString(-943717442))
                indiceGrupo = fila.Item(StringDecoder.GetString(-943703060))
                indiceRotacion = fila.Item(StringDecoder.GetString(-943717056))
                fila = Nothing
            End If
        End Using

        If rotacionActiva = False Or
                    flujoPlantilla = 0 Or
                    indiceGrupo = 0 Then Exit Sub

        ' Any matching row ends the call, so once such a row exists, repeated calls for the same
        ' company, client and template flow add nothing.
        Using tabla As DataTable = conexion.Consultar(StringDecoder.GetString(-943490169) & indiceEmpresa & StringDecoder.GetString(-943703643) & indiceCliente &
                                                      StringDecoder.GetString(-943615474) & flujoPlantilla, True)
            If tabla.Rows.Count > 0 Then Exit Sub
        End Using

        Dim usuarios As New Collection
        Dim posicion As Integer, i As Integer

        ' The fixed values 31, 12 and 28 are spliced into the member query. The order of the
        ' returned rows is the rotation order used below.
        Using tabla As DataTable = conexion.Consultar(StringDecoder.GetString(-943638058) & indiceRotacion &
                                                      StringDecoder.GetString(-943670263) & 31 &
                                                      StringDecoder.GetString(-943708889) & 12 &
                                                      StringDecoder.GetString(-943660922) & 28 &
                                                      StringDecoder.GetString(-943514633), True)
            For Each fila As DataRow In tabla.Rows
                Dim indiceUsuario As Long = fila.Item(StringDecoder.GetString(-943716875))
                usuarios.Add(indiceUsuario)
            Next
        End Using

        If usuarios.Count = 0 Then Exit Sub

        ' Collection indexes start at 1, so a position of 0 after this loop means the last
        ' assigned user is not among the current members.
        posicion = 0 : For i = 1 To usuarios.Count
            If CLng(usuarios.Item(i)) = ultimoUsuario Then
                posicion = i
                Exit For
            End If
        Next
        ' Worked example with members [7, 9, 4]: last user 9 is found at 2 and moves to 3, giving
        ' user 4. Last user 4 is found at 3 and moves to 4, which wraps to 1, giving user 7. A
        ' last user who is not listed gives 0 and then 1, so the first member is chosen.
        posicion += 1
        If posicion > usuarios.Count Then posicion = 1
        If posicion = 0 Then posicion = 1

        Dim usuarioAsignado As Long = usuarios.Item(posicion)

        ' The chosen user is saved against the rotation before any document exists, so the next
        ' call starts from this user.
        conexion.Ejecutar(StringDecoder.GetString(-943490110) & usuarioAsignado &
                          StringDecoder.GetString(-943703865) & indiceRotacion & StringDecoder.GetString(-943703518), False)

        Dim lineaFlujo As New DrataLor.clsLineaFlujoTrabajo(indiceEmpresa, flujoPlantilla, DrataLor.Estructuras.flFase.FolioSolicitud, DrataLor.Estructuras.flEtapa.IniciarSolicitud, DrataLor.Estructuras.dcTipoObjeto.InicioFlujoTrabajo, indiceCliente, conexion)

        Dim ahora As DateTime = conexion.HoraServidor()
        Dim indiceDocumento As Long
        ' Each insert follows the same pattern: add a new row, fill the connection's defaults, set
        ' the fields, save, then read the key back from the same row.
        Using tabla As DataTable = conexion.Consultar(StringDecoder.GetString(-943615375), StringDecoder.GetString(-943681577), True, True)
            Dim fila As DataRow = tabla.NewRow
            tabla.Rows.Add(fila)
            conexion.ValoresPredeterminados(tabla, fila)
            fila.Item(StringDecoder.GetString(-943717296)) = indiceEmpresa
            fila.Item(StringDecoder.GetString(-943716875)) = indiceCliente
            fila.Item(StringDecoder.GetString(-943662848)) = indiceGrupo
            fila.Item(StringDecoder.GetString(-943700557)) = usuarioAsignado
            fila.Item(StringDecoder.GetString(-943714839)) = ahora
            fila.Item(StringDecoder.GetString(-943714845)) = ahora.Date
            fila.Item(StringDecoder.GetString(-943717442)) = AppGlobals.FormatDateText(ahora)
            fila.Item(StringDecoder.GetString(-943704649)) = flujoPlantilla
            conexion.Guardar(StringDecoder.GetString(-943681577), True)
            ' The key is read only after Guardar, so this line relies on the save filling that
            ' column in.
            indiceDocumento = fila.Item(StringDecoder.GetString(-943717056)) : fila = Nothing
        End Using

        lineaFlujo.IndiceProcesoLineaFlujoTrabajoInicioDocumentoModelo = 0
        lineaFlujo.IndiceCliente = indiceCliente
        lineaFlujo.IndiceDocumentoModelo = indiceDocumento
        ' The first step is saved for the new document and assigned user. IndiceLineaFlujoTrabajo
        ' is read only after this call, for the update that follows, and the process is advanced
        ' last.
        lineaFlujo.GuardarPaso(indiceDocumento, ahora, LicenseManager.CurrentUser.ID, DrataLor.Estructuras.flEstadoPaso.ES_PRIMER_PASO_ACTUALMENTE_ACTIVO, 1, String.Empty, True, False, usuarioAsignado, True, False, True)
        conexion.Ejecutar(StringDecoder.GetString(-943612550) & lineaFlujo.IndiceLineaFlujoTrabajo &
                          StringDecoder.GetString(-943703865) & indiceDocumento & StringDecoder.GetString(-943703518), False)
        lineaFlujo.AvanzarProceso(True, ahora, False, usuarioAsignado, False, False)

        Using tabla As DataTable = conexion.Consultar(StringDecoder.GetString(-943700531), StringDecoder.GetString(-943700509), True, True)
            Dim fila As DataRow = tabla.NewRow
            tabla.Rows.Add(fila)
            conexion.ValoresPredeterminados(tabla, fila)
            fila.Item(StringDecoder.GetString(-943717296)) = indiceEmpresa
            fila.Item(StringDecoder.GetString(-943716875)) = indiceCliente
            fila.Item(StringDecoder.GetString(-943700982)) = indiceDocumento
            fila.Item(StringDecoder.GetString(-943717850)) = DrataLor.Estructuras.dcTipoObjeto.Actividad
            ' The notification text is the system conclusion text for this rotation, with a
            ' placeholder replaced by the identificador argument.
            fila.Item(StringDecoder.GetString(-943715989)) = AppGlobals.Variables.MostrarConclusionSistema(rotacion).Replace(StringDecoder.GetString(-943704606), identificador)
            fila.Item(StringDecoder.GetString(-943714825)) = usuarioAsignado
            fila.Item(StringDecoder.GetString(-943715327)) = usuarioAsignado
            fila.Item(StringDecoder.GetString(-943715301)) = 0
            fila.Item(StringDecoder.GetString(-943700953)) = indiceGrupo
            ' The activity stores the assigned user's display name next to the user's key in both
            ' user columns.
            fila.Item(StringDecoder.GetString(-943717840)) = AppGlobals.Variables.MostrarNombreUsuario(conexion, usuarioAsignado)
            fila.Item(StringDecoder.GetString(-943700943)) = DrataLor.Estructuras.acTipoActividad.NotificacionAlSistema
            conexion.Guardar(StringDecoder.GetString(-943700509), True)
            Dim indiceActividad As Long = fila.Item(StringDecoder.GetString(-943717056)) : fila = Nothing
        End Using

    End Sub

End Module
