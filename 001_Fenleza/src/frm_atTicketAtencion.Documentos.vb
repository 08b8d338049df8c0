' Runs the document actions of the ticket-attention form: opening a message window with or without
' the captured document attached, dispatching the ticket, removing a pending agenda entry,
' generating ticket records from query rows, marking generated ticket lines as dispatched, and
' looking up a record by code. The methods share the form's _workflowLine, Indice, _lastTicketId,
' _agendaIndex, IndiceObjetoActual and the client and folio controls. The writes in
' DispatchTicket, CreateTicketDocument and CompleteTicketLines sit between the same opening and
' closing Ejecutar statements. After a dispatch or a completion the main session is reset, named
' trackers are disposed and view state 1 is applied again.
Imports DrataLor
Imports DrataLor.Estructuras

Partial Public Class frm_atTicketAtencion
    Inherits frmDatos

    '****************Propiedades Privadas****************'

#Region "Métodos Privados"
    ''' <summary>
    ''' Reloads _workflowLine from the database by its own line index, Indice and the Captura type,
    ''' so the state check works on current data. The Completado check applies only when adjuntar is
    ''' True; with adjuntar False the message form opens whatever the step state is.
    ''' </summary>
    Private Sub OpenMessageForm(ByVal adjuntar As Boolean)
        _workflowLine = New clsLineaFlujoTrabajo(_workflowLine.IndiceLineaFlujoTrabajo, Indice, dcTipoObjeto.Captura, AppGlobals.Connection)
        If adjuntar Then
            'Si el Ticket no ha sido despachado se avisa de su estado y se cancela el envío de correo.
            If (_workflowLine.Estado <> flEstadoPaso.Completado) Then
                MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Nombre, StringTable.GetString(-943717423), 14, String.Empty), MsgBoxStyle.Information, StringTable.GetString(-943712925))
                Return
            End If
        End If
        ' The form comes back as an Object and is cast to frm_crMensaje. It receives the freshly
        ' loaded workflow line and the current user ID.
        Dim formaMensaje As frm_crMensaje = CType(AppGlobals.OpenFormInstance(GetClientControl().IndiceCliente, StringTable.GetString(-943717132), Empresa, 0, -2, GetClientControl().IndiceCliente, 0, 0, dcTipoObjeto.Responsable, _workflowLine, Nothing, Nothing, Nothing, True, LicenseManager.CurrentUser.ID, 0, 0), frm_crMensaje)
        If (adjuntar) Then
            ' Attaches the captured document by Indice, labelled with the folio control's
            ' SerieFolio text.
            formaMensaje.AdjuntarDocumento(Indice, dcTipoObjeto.Captura, GetDocumentFolioControl().SerieFolio, 0, dcTipoObjeto.Responsable)
        End If
    End Sub
    ''' <summary>
    ''' Without ShowDetailLines the method shows message 15 and stops. The dispatch block runs only
    ''' when PuedeTerminar is False, but the button at the end is hidden in both cases.
    ''' </summary>
    Private Sub DispatchTicket()
        'Revisamos si tiene permiso
        If Not ShowDetailLines Then
            MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Nombre, StringTable.GetString(-943717423), 15, String.Empty), MsgBoxStyle.Information, StringTable.GetString(-943712925))
            Return
        End If
        If (Not PuedeTerminar) Then
            ' The dispatch call runs between the opening and closing statements. The folio state
            ' and step display are updated only after the closing statement.
            AppGlobals.Connection.Ejecutar(StringTable.GetString(-943703920), False)
            _workflowLine.DespacharTicketAtencion(Indice, False)
            AppGlobals.Connection.Ejecutar(StringTable.GetString(-943708796), False)
            'actualizamos estado
            GetDocumentFolioControl().EstadoDocumento(dcEstadoDocumento.Despachado, Date.MinValue)
            ' Rebuilds _workflowLine from the old line's
            ' IndiceProcesoLineaFlujoTrabajoInicioDocumentoModelo. The folio control's step
            ' display is then refreshed from this new object, not from the dispatched one.
            _workflowLine = New clsLineaFlujoTrabajo(_workflowLine.IndiceProcesoLineaFlujoTrabajoInicioDocumentoModelo, AppGlobals.Connection)
            GetDocumentFolioControl().EstadoPaso(_workflowLine)
            AppGlobals.ResetMainSession()
            AppGlobals.DisposeTrackersNamed(StringTable.GetString(-943639994))
            ' Marks tab 1 as not loaded before ApplyViewState(1) is applied again.
            ObtenerFichas().BotonCargado(1) = False
            ApplyViewState(1)

        End If
        AppGlobals.Functions.BotonVisible(GetToolStripSecond(), StringTable.GetString(-943642667), False, True)
    End Sub

    ''' <summary>
    ''' Does nothing when _agendaIndex is 0. Otherwise the lookup must return at least one row,
    ''' because Rows(0) throws on an empty table. The agenda entry is deleted and the button hidden
    ''' only when ProcessEventDocument returns True for _lastTicketId, so a False result leaves the
    ''' entry in place.
    ''' </summary>
    Private Sub RemoveAgendaEntry()
        Dim lineaAgenda As clsLineaFlujoTrabajo
        'Se debe de borrar la creación de agenda de la tabla objAgenda
        If _agendaIndex = 0 Then Return
        Using tabla As DataTable = AppGlobals.Connection.Consultar(StringTable.GetString(-943631395) & _agendaIndex, True)
            'Cargamos la linea de la que se va a borrar la agenda.
            lineaAgenda = New clsLineaFlujoTrabajo(CLng(tabla.Rows(0).Item(StringTable.GetString(-943700953))), _agendaIndex, dcTipoObjeto.EstacionCaptura, AppGlobals.Connection)
            If ServiceEventProcessor.ProcessEventDocument(Empresa, _lastTicketId, Nothing, False, lineaAgenda, False, Nothing, 0, Nothing, AppGlobals.Connection, String.Empty, String.Empty, 0, 0, String.Empty) Then
                AppGlobals.Connection.BorrarAgenda(_agendaIndex, dcTipoObjeto.ProximoReintentoEnvioDocumento)
                AppGlobals.Functions.BotonVisible(GetToolStripSecond(), StringTable.GetString(-943711011), False, True)
            End If
        End Using
    End Sub
    ''' <summary>
    ''' Reads the series, date, event type and step user of the _lastTicketId row. For each row
    ''' returned for IndiceObjetoActual that the items grid does not already cover, it takes a new
    ''' entity code, inserts a ticket record and saves it twice. If the captured document's step is
    ''' Completado and flagged as dispatched, it also advances the new ticket's workflow. It
    ''' finishes by hiding buttons, running the closing statement and reloading the grid.
    ''' </summary>
    Private Sub CreateTicketDocument()
        AppGlobals.Connection.Ejecutar(StringTable.GetString(-943703920), False)
        'Carga de los datos de documento generado
        Dim r As DataRow
        Dim mLineaFlujoTrabajo As clsLineaFlujoTrabajo
        Dim mFila As DataRow
        Dim d As Long
        Dim mIndiceTicket As Long
        Dim c As DataGridViewRow
        Dim ocFecha As Date
        Dim ocSerie As String = String.Empty
        Dim usuarioPaso As Long
        Dim ocTipoEvento As srTipoEvento
        Dim mMsg As Long
        Dim mHora As Date
        Dim despachado As Boolean
        ' Only the first row is used, so an empty result throws before any writes happen.
        Using t As DataTable = AppGlobals.Connection.Consultar(StringTable.GetString(-943631374) & _lastTicketId, True)
            With t.Rows(0)
                ocSerie = .Item(StringTable.GetString(-943631694))
                ocFecha = .Item(StringTable.GetString(-943718184))
                ocTipoEvento = .Item(StringTable.GetString(-943717029))
                usuarioPaso = .Item(StringTable.GetString(-943631673))
            End With
        End Using

        Using t1 As DataTable = AppGlobals.Connection.Consultar(StringTable.GetString(-943631646) & IndiceObjetoActual, True)
            For Each mFila In t1.Rows
                ' i is a create flag: it starts at 1, and any matching grid row sets it to 0.
                ' Example: grid rows tagged 7 (flag 0) and 9 (flag 1). A query row with key 7 is
                ' skipped, but key 9 still gets a ticket because its grid row is flagged 1. Grid
                ' rows tagged 0 never match.
                Dim i As Byte = 1
                For Each c In GetItemsGrid().Rows
                    ' `And` does not short-circuit, so the third cell's Tag is converted with
                    ' CByte on every grid row. It must therefore hold a Byte-convertible value
                    ' even when the earlier tests already fail.
                    If CLng(c.Cells(StringTable.GetString(-943704707)).Tag) > 0 AndAlso CLng(c.Cells(StringTable.GetString(-943704707)).Tag) = CLng(mFila.Item(StringTable.GetString(-943717056))) And Not CByte(c.Cells(StringTable.GetString(-943705427)).Tag) = 1 Then
                        i = 0
                    End If
                Next
                If i = 1 Then

                    mIndiceTicket = 0

                    ' The new code is one more than what CodigoEntidad returns. For example, a
                    ' return of 41 gives d = 42.
                    d = AppGlobals.Connection.CodigoEntidad(dcTipoObjeto.TicketAtencion, Empresa, False, String.Empty, String.Empty, mMsg) + 1
                    ' The closing statement runs before Exit Sub, which skips the button changes
                    ' and the grid reload at the end of this method.
                    If d < 0 Then
                        AppGlobals.Connection.Ejecutar(StringTable.GetString(-943708796), False)
                        Exit Sub
                    End If
                    'protejo el consecutivo por si el trigger existe
                    Do While Not AppGlobals.Connection.GuardarCodigoEntidad(dcTipoObjeto.TicketAtencion, Empresa, String.Empty, d)
                        d = d + 1
                    Loop

                    'Inserción de la nueva línea del TicketAtencion
                    Using m As DataTable = AppGlobals.Connection.Consultar(StringTable.GetString(-943628891), StringTable.GetString(-943681577), True, True)

                        ' The row is added to m before ValoresPredeterminados fills defaults, and
                        ' the assignments below then overwrite the defaults column by column.
                        r = m.NewRow
                        m.Rows.Add(r)
                        AppGlobals.Connection.ValoresPredeterminados(m, r)
                        r.Item(StringTable.GetString(-943717296)) = Empresa
                        r.Item(StringTable.GetString(-943716875)) = GetClientControl().IndiceCliente
                        r.Item(StringTable.GetString(-943700982)) = CLng(mFila.Item(StringTable.GetString(-943717558)))
                        r.Item(StringTable.GetString(-943717850)) = dcTipoObjeto.TicketAtencion
                        'Serie, folio y fecha
                        r.Item(StringTable.GetString(-943715989)) = String.Empty
                        r.Item(StringTable.GetString(-943715995)) = d
                        r.Item(StringTable.GetString(-943714849)) = dcTipoObjeto.Responsable
                        r.Item(StringTable.GetString(-943714839)) = ocSerie
                        r.Item(StringTable.GetString(-943714825)) = ocFecha
                        r.Item(StringTable.GetString(-943715327)) = ocFecha.Date
                        r.Item(StringTable.GetString(-943715301)) = AppGlobals.FormatDateText(ocFecha)
                        r.Item(StringTable.GetString(-943665329)) = LicenseManager.CurrentUser.ID
                        r.Item(StringTable.GetString(-943704649)) = LicenseManager.CurrentUser.Nombre
                        r.Item(StringTable.GetString(-943700673)) = CLng(mFila.Item(StringTable.GetString(-943703060)))
                        r.Item(StringTable.GetString(-943716319)) = CStr(mFila.Item(StringTable.GetString(-943628837)))
                        r.Item(StringTable.GetString(-943715876)) = CStr(mFila.Item(StringTable.GetString(-943628824)))
                        r.Item(StringTable.GetString(-943656568)) = CLng(GetClickableButton().Tag)
                        r.Item(StringTable.GetString(-943656548)) = Indice
                        r.Item(StringTable.GetString(-943640443)) = CLng(mFila.Item(StringTable.GetString(-943717056)))
                        r.Item(StringTable.GetString(-943640437)) = CLng(mFila.Item(StringTable.GetString(-943662848)))
                        r.Item(StringTable.GetString(-943687729)) = dcEstadoDocumento.Confirmado
                        r.Item(StringTable.GetString(-943699599)) = usuarioPaso
                        r.Item(StringTable.GetString(-943694233)) = CStr(mFila.Item(StringTable.GetString(-943686483)))
                        r.Item(StringTable.GetString(-943699129)) = Indice
                        r.Item(StringTable.GetString(-943665947)) = dcTipoObjeto.Captura
                        r.Item(StringTable.GetString(-943687676)) = mMsg
                        r.Item(StringTable.GetString(-943699603)) = _lastTicketId
                        r.Item(StringTable.GetString(-943699609)) = IndiceObjetoActual
                        ' CreacionOrdenesServicio and CreacionFacturaServicioFallido both map to
                        ' OrdenServicio. Any other event type leaves this column at its default
                        ' value.
                        Select Case ocTipoEvento
                            Case srTipoEvento.EncuestaSatisfaccionCliente
                                r.Item(StringTable.GetString(-943706931)) = dcSubTipoObjeto.EncuestaSatisfaccion
                            Case srTipoEvento.CreacionCotizacionesClientesNuevos
                                r.Item(StringTable.GetString(-943706931)) = dcSubTipoObjeto.CotizacionClienteNuevo
                            Case srTipoEvento.CreacionOrdenesServicio
                                r.Item(StringTable.GetString(-943706931)) = dcSubTipoObjeto.OrdenServicio
                            Case srTipoEvento.CreacionFacturaServicioFallido
                                r.Item(StringTable.GetString(-943706931)) = dcSubTipoObjeto.OrdenServicio
                        End Select

                        ' The key column is read back into mIndiceTicket only after this first
                        ' save. It is then copied into another column and saved again with the
                        ' final flag True.
                        AppGlobals.Connection.Guardar(StringTable.GetString(-943681577), False)
                        'Obtención del consecutivo
                        mIndiceTicket = CLng(r.Item(StringTable.GetString(-943717056)))
                        r.Item(StringTable.GetString(-943640417)) = mIndiceTicket
                        AppGlobals.Connection.Guardar(StringTable.GetString(-943681577), True)

                        AppGlobals.Connection.Ejecutar(StringTable.GetString(-943638152) & Indice & StringTable.GetString(-943703518), False)
                        ' Uses a separate workflow object, built from _workflowLine's line index
                        ' with Indice and Captura, so the form's own _workflowLine is left
                        ' unchanged. The object is disposed after the check.
                        mLineaFlujoTrabajo = New clsLineaFlujoTrabajo(_workflowLine.IndiceLineaFlujoTrabajo, Indice, dcTipoObjeto.Captura, AppGlobals.Connection)

                        despachado = False
                        Using i1 As DataTable = AppGlobals.Connection.Consultar(StringTable.GetString(-943638126) & Indice, True)
                            ' despachado is True only when the flag column equals 1. The query
                            ' must return a row, or Rows(0) throws.
                            despachado = CByte(i1.Rows(0).Item(StringTable.GetString(-943704769))) = 1
                        End Using

                        ' When both conditions hold, the retry agenda of the process line is
                        ' removed and the document is advanced as TicketAtencion for usuarioPaso.
                        ' mHora is read once, so the saved step and the process advance share one
                        ' server timestamp.
                        If mLineaFlujoTrabajo.Estado = flEstadoPaso.Completado And despachado Then
                            mHora = AppGlobals.Connection.HoraServidor()
                            AppGlobals.Connection.BorrarAgenda(mLineaFlujoTrabajo.IndiceProcesoLineaFlujoTrabajo, dcTipoObjeto.ReintentoEnvioTicket)
                            mLineaFlujoTrabajo.AvanzarDocumento(usuarioPaso, dcTipoObjeto.TicketAtencion)
                            ' When a process exists, the line is pointed at the new ticket and its
                            ' start-model index is cleared. The step is saved as Capturado with
                            ' the current folio text, an update statement is run for the line and
                            ' ticket, a print task is created and the process is advanced.
                            If Not mLineaFlujoTrabajo.SinProceso Then
                                mLineaFlujoTrabajo.IndiceCliente = GetClientControl().IndiceCliente
                                mLineaFlujoTrabajo.IndiceDocumentoModelo = mIndiceTicket
                                mLineaFlujoTrabajo.IndiceProcesoLineaFlujoTrabajoInicioDocumentoModelo = 0
                                mLineaFlujoTrabajo.GuardarPaso(mIndiceTicket, mHora, LicenseManager.CurrentUser.ID, flEstadoPaso.Capturado, 1, GetDocumentFolioControl().Serie & GetDocumentFolioControl().Folio, False, False, 0, False, False, True)
                                AppGlobals.Connection.Ejecutar(StringTable.GetString(-943638069) & mLineaFlujoTrabajo.IndiceLineaFlujoTrabajo & StringTable.GetString(-943703865) & mIndiceTicket & StringTable.GetString(-943703518), False)
                                mLineaFlujoTrabajo.CrearTareaImpresion()
                                mLineaFlujoTrabajo.AvanzarProceso(True, mHora, False, 0, False, False)
                            End If
                        End If
                        mLineaFlujoTrabajo.Dispose()

                        r = Nothing
                        r = Nothing

                    End Using

                End If
            Next
        End Using

        ' These final steps run however many tickets were created, zero included. The closing
        ' statement runs before LoadTicketRows refreshes the grid.
        AppGlobals.Functions.BotonVisible(GetToolStripFirst(), StringTable.GetString(-943642237), False, True)

        AppGlobals.Functions.BotonVisible(GetToolStripSecond(), StringTable.GetString(-943643135), False, True)
        AppGlobals.Connection.Ejecutar(StringTable.GetString(-943708796), False)
        'Volvemos a cargar los renglones
        LoadTicketRows()

    End Sub
    ''' <summary>
    ''' Asks for confirmation, with No as the default button. It then loads this document's
    ''' TicketAtencion lines into an editable table. Eligible lines whose workflow step is
    ''' Completado are stamped with the server time and marked Despachado. Eligible lines that are
    ''' not yet complete raise pBorrar, which shows message 21 after the closing statement.
    ''' </summary>
    Private Sub CompleteTicketLines()
        Dim r As DataRow
        Dim mLineaFlujoTrabajo As clsLineaFlujoTrabajo
        Dim pHora As Date
        Dim pBorrar As Boolean
        Dim procesoLineaFlujoTrabajoSiguiente As clsLineaFlujoTrabajo


        AppGlobals.LastMsgBoxResult = MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Nombre, StringTable.GetString(-943717423), 19, String.Empty), MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2, StringTable.GetString(-943712925))
        If AppGlobals.LastMsgBoxResult = MsgBoxResult.No Then Exit Sub

        ' Espera_Guardar(True) is paired with Espera_Guardar(False) near the end. pHora is read
        ' once, so every line updated in this pass gets the same timestamp.
        Espera_Guardar(True)
        'Hora de la transaccion
        pHora = AppGlobals.Connection.HoraServidor()

        pBorrar = False 'Bandera para avisar si quedan tickets con seguimiento pendiente

        AppGlobals.Connection.Ejecutar(StringTable.GetString(-943703920), False)

        Using t As DataTable = AppGlobals.Connection.Consultar(StringTable.GetString(-943628807) & Indice & StringTable.GetString(-943708889) & CStr(dcTipoObjeto.TicketAtencion), StringTable.GetString(-943637440), True, True)
            For Each r In t.Rows
                ' A line is handled only when both flag columns are 0 and the state column is not
                ' 1. For example, a row with flags 0 and 0 and state 5 is processed, while a row
                ' with state 1 is skipped.
                If CByte(r.Item(StringTable.GetString(-943704769))) = 0 And CByte(r.Item(StringTable.GetString(-943665152))) = 0 And Not CByte(r.Item(StringTable.GetString(-943687729))) = 1 Then

                    mLineaFlujoTrabajo = New clsLineaFlujoTrabajo(CLng(r.Item(StringTable.GetString(-943714588))), CLng(r.Item(StringTable.GetString(-943717056))), dcTipoObjeto.TicketAtencion, AppGlobals.Connection)
                    If mLineaFlujoTrabajo.Estado = flEstadoPaso.Completado Then
                        r.Item(StringTable.GetString(-943706937)) = pHora
                        r.Item(StringTable.GetString(-943716328)) = pHora.Date
                        r.Item(StringTable.GetString(-943704759)) = AppGlobals.FormatDateText(pHora)
                        'Estado
                        r.Item(StringTable.GetString(-943687729)) = dcEstadoDocumento.Despachado
                        r.Item(StringTable.GetString(-943704769)) = 1
                        ' With a positive link value, the column is refreshed from the first row
                        ' of a lookup keyed by that value. A zero or negative link keeps the
                        ' stored value.
                        If CLng(r.Item(StringTable.GetString(-943640443))) > 0 Then

                            Using d As DataTable = AppGlobals.Connection.Consultar(StringTable.GetString(-943643968) & CLng(r.Item(StringTable.GetString(-943640443))), True)
                                r.Item(StringTable.GetString(-943700982)) = CLng(d.Rows(0).Item(StringTable.GetString(-943717558)))
                            End Using

                        End If
                        ' The step is saved as Completado with user 0 and the line's own date, not
                        ' pHora. A separate object for the process line then records a
                        ' TicketDespachado activity with that same date, and is disposed
                        ' afterwards.
                        If Not mLineaFlujoTrabajo.SinProceso Then
                            mLineaFlujoTrabajo.GuardarPaso(CLng(r.Item(StringTable.GetString(-943717056))), CDate(r.Item(StringTable.GetString(-943714825))), 0, flEstadoPaso.Completado, 1, String.Empty, True, True, 0, False, False, True)
                            procesoLineaFlujoTrabajoSiguiente = New clsLineaFlujoTrabajo(mLineaFlujoTrabajo.IndiceProcesoLineaFlujoTrabajo, AppGlobals.Connection)
                            procesoLineaFlujoTrabajoSiguiente.GenerarActividadDespachado(acTipoActividad.TicketDespachado, CDate(r.Item(StringTable.GetString(-943714825))))
                            procesoLineaFlujoTrabajoSiguiente.Dispose()
                            procesoLineaFlujoTrabajoSiguiente = Nothing
                        End If
                        mLineaFlujoTrabajo.Dispose()
                        mLineaFlujoTrabajo = Nothing
                        ' Each updated line is saved with False. The single save with True after
                        ' the loop runs even when no line changed.
                        AppGlobals.Connection.Guardar(StringTable.GetString(-943637440), False)
                    Else
                        pBorrar = True
                    End If

                End If
            Next
            AppGlobals.Connection.Guardar(StringTable.GetString(-943637440), True)
        End Using

        AppGlobals.Connection.Ejecutar(StringTable.GetString(-943708796), False)
        ' Lines that were not yet complete keep their flags. They are simply reported once the
        ' closing statement has run.
        If pBorrar Then
            MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Nombre, StringTable.GetString(-943717423), 21, String.Empty), MsgBoxStyle.Information, StringTable.GetString(-943712925))
        End If
        Espera_Guardar(False)
        AppGlobals.ResetMainSession()
        AppGlobals.DisposeTrackersNamed(StringTable.GetString(-943639994))
        ObtenerFichas().BotonCargado(1) = False
        ApplyViewState(1)

    End Sub
    ''' <summary>
    ''' Unregisters the tracker only when the close goes ahead, so a cancelled close leaves the form
    ''' tracked.
    ''' </summary>
    Private Sub HandleFormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If Not e.Cancel Then
            AppGlobals.UnregisterControlTracker(Me)
        End If
    End Sub
#End Region

#Region "Métodos Protegidos"
    ''' <summary>
    ''' Builds a workflow line from Empresa and the clickable button's Tag, loads its scheduled
    ''' users and parses them into IDs. An empty list shows a message and exits; the Using block
    ''' still disposes the form. Otherwise the form is loaded, shown modeless, and waited on while
    ''' this form is disabled.
    ''' </summary>
    Protected Sub AbrirEnvioNotificacion(ByVal mLineaFlujoTrabajo As clsLineaFlujoTrabajo)
        Using f As New frm_flEnvioNotificacion
            Dim p As clsLineaFlujoTrabajo
            With f
                p = New clsLineaFlujoTrabajo(Empresa, CLng(GetClickableButton().Tag), dcTipoObjeto.Captura, 0, AppGlobals.Connection)
                p.CargarUsuariosProgramados(0, 0)
                Dim usuarios() As Long = AppGlobals.ParseIdList(p.UsuariosProgramados, True)
                If usuarios.Length = 0 Then
                    MsgBox(StringTable.GetString(-943629226), MsgBoxStyle.Information, StringTable.GetString(-943712925))
                    Exit Sub
                End If
                ' Dim mArr(5) gives six elements, indexes 0 to 5. Only 0 to 4 are filled below, so
                ' the last element stays Nothing.
                Dim mArr(5) As String
                mArr(0) = StringTable.GetString(-943629142) & GetDocumentFolioControl().SerieFolio & StringTable.GetString(-943711179) & GetClickableButton().Text
                mArr(1) = GetTextBoxSecond().Text
                mArr(2) = GetTextBoxThird().Text
                mArr(3) = GetTextBoxFifth().Text
                mArr(4) = GetTextBoxFirst().Text
                .Cargar(p.Empresa, usuarios, mArr, GetClientControl().IndiceDireccion, dcTipoObjeto.Captura, p, 0)
                AppGlobals.Functions.CentrarForma(Me, f)
                .ShowInTaskbar = False
                .Show(Me)
                GeneralHabilitado(False)
                ' Waits while the notification form reports Abierto. Each pass pumps pending
                ' messages and sleeps PollIntervalMs, so with an interval of 50 ms the check runs
                ' about 20 times per second.
                Do While .Abierto
                    Application.DoEvents()
                    Threading.Thread.Sleep(AppGlobals.PollIntervalMs)
                Loop
                GeneralHabilitado(True)

            End With
        End Using
    End Sub

    ''' <summary>
    ''' Uppercases the code and doubles every single quote before the code goes into the quoted
    ''' query text twice; O'BRIEN becomes O''BRIEN. Returns False when the user declines a missing
    ''' code or the record belongs to another client, and True otherwise.
    ''' </summary>
    Private Function LookupTicketByCode(ByVal codigo As String) As Boolean

        codigo = codigo.ToUpper
        Dim codigoConsulta As String = codigo.Replace("'", "''")

        Dim r As DataRow = Nothing

        Using t As DataTable = AppGlobals.Connection.Consultar(StringTable.GetString(-943629132) & Empresa & StringTable.GetString(-943638350) & codigoConsulta & StringTable.GetString(-943638330) & codigoConsulta & StringTable.GetString(-943638293), True)

            If t.Rows.Count = 0 Then

                AppGlobals.LastMsgBoxResult = MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Nombre, StringTable.GetString(-943717423), 1, String.Empty), MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2 + MsgBoxStyle.Question, StringTable.GetString(-943712925))
                If AppGlobals.LastMsgBoxResult = MsgBoxResult.No Then
                    Return False
                Else
                    ' Accepting a missing code sets IndiceHorario to -1, which keeps the search
                    ' box editable below. IndiceCalendario and IndiceObjetoActual keep their
                    ' previous values.
                    IndiceHorario = -1
                End If
            Else
                r = t.Rows(0)
                ' codigo is replaced with the stored column value, so the note box shows the
                ' record's own text rather than what was typed.
                codigo = CStr(r.Item(StringTable.GetString(-943716409)))

                'Si el cliente es el mismo entonces
                If CLng(r.Item(StringTable.GetString(-943716875))) = GetClientControl().IndiceCliente Then
                    IndiceHorario = CLng(r.Item(StringTable.GetString(-943717056)))
                    IndiceCalendario = CLng(r.Item(StringTable.GetString(-943662848)))
                    IndiceObjetoActual = AppGlobals.Connection.IndiceCondicionContratoVigente(IndiceHorario, Nothing, Nothing)
                    GetClientControl().IndiceDireccion = CLng(r.Item(StringTable.GetString(-943717558)))
                Else
                    MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Nombre, StringTable.GetString(-943717423), 2, String.Empty), MsgBoxStyle.Information, StringTable.GetString(-943712925))
                    Return False
                End If
                r = Nothing
            End If

            ' ModificandoCampo is held True while the text boxes are filled in code, and reset
            ' before focus moves.
            ModificandoCampo = True
            ' The search text is refreshed only for a positive IndiceCalendario, so on the
            ' not-found path it depends on the value left from before.
            If IndiceCalendario > 0 Then
                GetSearchTextBox().Text = AppGlobals.Variables.MostrarModelo(AppGlobals.Connection, IndiceCalendario)
            End If

            GetNoteTextBox().Text = codigo

            ' The search box is made read-only only when a record was found with a positive
            ' IndiceHorario.
            GetSearchTextBox().ReadOnly = IndiceHorario > 0
            ModificandoCampo = False

            AppGlobals.Functions.DarFoco(GetSearchTextBox(), False)

        End Using
        Return True
    End Function

#End Region

End Class
