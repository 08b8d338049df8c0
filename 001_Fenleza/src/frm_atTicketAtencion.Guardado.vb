' Saves an attention ticket. SaveTicket writes the ticket header, then for each captured line
' creates an undiagnosed asset through SaveLine when needed and a problem detail row through
' SaveDetail, and may then dispatch the ticket through the workflow line. For a new ticket a folio
' is reserved first, and the whole header save repeats in a Do loop when the reservation fails or
' the saved row can't be read back. Form state (Empresa, Indice, IndiceHorario, IndiceCalendario,
' IndiceObjetoActual, IndicePadre, _subType and the client and folio controls) carries values from
' step to step. The protected overrides handle edit mode, cancelling and the window title.
Imports DrataLor

Partial Public Class frm_atTicketAtencion
    Inherits frmDatos

#Region "Declaraciones"

#End Region

#Region "Funciones / Procedimientos Privados"

    ''' <summary>
    ''' Does nothing and returns True when the tab at IndiceBoton is not being modified. Only index
    ''' 1 has save logic; any other index also returns True. It returns False only when the
    ''' automatic folio can't be shown or a SaveDetail call fails.
    ''' </summary>
    Private Function SaveTicket(ByVal IndiceBoton As Long) As Boolean
        Dim IdLinea As Long, EstadoLineas As Byte

        If Not ObtenerFichas().BotonModificando(IndiceBoton) Then Return True

        Select Case IndiceBoton

            Case 1

                ' The loop leaves only through Exit Do or a Return. A failed folio reservation or
                ' a failed read-back starts the header save over from the top.
                Do
                    If Nuevo Then
                        ' The technical support equipment subtype takes folio 0 and skips folio
                        ' reservation entirely.
                        If _subType = Estructuras.dcSubTipoObjeto.EquipoSoporteTecnico Then
                            GetDocumentFolioControl().Folio = 0
                        Else
                            If Not GetDocumentFolioControl().MostrarFolioAutomatico(True, String.Empty, String.Empty) Then Return False

                            ' When the serie/folio can't be reserved, two decoded statements run
                            ' and the loop starts again, so MostrarFolioAutomatico proposes a
                            ' folio once more.
                            If Not AppGlobals.Connection.GuardarCodigoEntidad(Estructuras.dcTipoObjeto.ReportesServicio, Empresa, GetDocumentFolioControl().Serie, GetDocumentFolioControl().Folio) Then
                                AppGlobals.Connection.Ejecutar(StringDecoder.GetString(-943712770), False)
                                AppGlobals.Connection.Ejecutar(StringDecoder.GetString(-943703920), False)
                                Continue Do
                            End If
                        End If
                    End If

                    If _subType = Estructuras.dcSubTipoObjeto.EquipoSoporteTecnico Then
                        ' SaveLine itself returns at once for a positive index, so only a negative
                        ' IndiceHorario leads to a new asset. The ByRef argument then becomes the
                        ' new asset ID, or 0 when the note text is blank.
                        If IndiceHorario <> 0 Then SaveLine(IndiceHorario, GetNoteTextBox().Text.Trim(), IndiceCalendario)

                        ' When the row is found, the client's address is taken from it and
                        ' IndiceObjetoActual becomes the contract condition in force for
                        ' IndiceHorario. With no row, IndiceObjetoActual is reset to 0, so the
                        ' header stores 0.
                        Using tblEquipos As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943643968) & IndiceHorario, True)
                            If tblEquipos.Rows.Count > 0 Then
                                With tblEquipos.Rows(0)
                                    GetClientControl().IndiceDireccion = CLng(.Item(StringDecoder.GetString(-943717558)))
                                End With

                                IndiceObjetoActual = AppGlobals.Connection.IndiceCondicionContratoVigente(IndiceHorario, Date.MinValue, Date.MinValue)

                            Else
                                IndiceObjetoActual = 0

                            End If
                        End Using
                    End If

                    Using tblTickets As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943639809) & Indice, StringDecoder.GetString(-943681577), True, True)
                        Dim drTicket As DataRow = Nothing
                        ' A new ticket gets a fresh row with defaults, then company, client,
                        ' address, folio, user, button tag, schedule, calendar, pending state,
                        ' current object and subtype. An existing ticket edits the first row the
                        ' query returns.
                        If Nuevo Then
                            drTicket = tblTickets.NewRow
                            tblTickets.Rows.Add(drTicket)

                            AppGlobals.Connection.ValoresPredeterminados(tblTickets, drTicket)
                            drTicket.Item(StringDecoder.GetString(-943717296)) = Empresa
                            drTicket.Item(StringDecoder.GetString(-943716875)) = GetClientControl().IndiceCliente
                            drTicket.Item(StringDecoder.GetString(-943700982)) = GetClientControl().IndiceDireccion
                            drTicket.Item(StringDecoder.GetString(-943717850)) = Estructuras.dcTipoObjeto.ReportesServicio
                            drTicket.Item(StringDecoder.GetString(-943715989)) = GetDocumentFolioControl().Serie
                            drTicket.Item(StringDecoder.GetString(-943715995)) = GetDocumentFolioControl().Folio
                            drTicket.Item(StringDecoder.GetString(-943714849)) = Estructuras.dcTipoObjeto.TicketAtencion
                            drTicket.Item(StringDecoder.GetString(-943665329)) = LicenseManager.CurrentUser.ID
                            drTicket.Item(StringDecoder.GetString(-943704649)) = LicenseManager.CurrentUser.Nombre
                            drTicket.Item(StringDecoder.GetString(-943656568)) = CLng(GetClickableButton().Tag)
                            drTicket.Item(StringDecoder.GetString(-943640443)) = IndiceHorario
                            drTicket.Item(StringDecoder.GetString(-943640437)) = IndiceCalendario
                            ' The folio control is switched to Pendiente as well, so the control
                            ' and the stored state column agree.
                            GetDocumentFolioControl().EstadoDocumento(Estructuras.dcEstadoDocumento.Pendiente, Date.MinValue)
                            drTicket.Item(StringDecoder.GetString(-943687729)) = Estructuras.dcEstadoDocumento.Pendiente
                            drTicket.Item(StringDecoder.GetString(-943687676)) = GetDocumentFolioControl().IndiceFolio
                            drTicket.Item(StringDecoder.GetString(-943699609)) = IndiceObjetoActual
                            drTicket.Item(StringDecoder.GetString(-943706931)) = _subType

                            ' Only the technical support subtype stores _balanceAmount.
                            If _subType = Estructuras.dcSubTipoObjeto.EquipoSoporteTecnico Then
                                drTicket.Item(StringDecoder.GetString(-943630505)) = _balanceAmount
                            End If
                        Else
                            drTicket = tblTickets.Rows(0)
                        End If

                        ' IndicePadre is written for both new and existing tickets.
                        drTicket.Item(StringDecoder.GetString(-943689321)) = IndicePadre

                        'Almacena datos que se van capturando en el ticket
                        AppGlobals.Connection.GuardarCamposVentana(Me, Campos, tblTickets, StringDecoder.GetString(-943639578), False)

                        AppGlobals.Connection.Guardar(StringDecoder.GetString(-943681577), True)
                        ' The key is read after Guardar, so Indice holds the generated ID of a new
                        ' ticket. The verification query and every later line step depend on it.
                        Indice = CLng(drTicket.Item(StringDecoder.GetString(-943717056)))
                        drTicket = Nothing
                    End Using

                    ' Editing an existing ticket ends here: no verification, no line processing,
                    ' no dispatch and no provider event.
                    If Not Nuevo Then Return True

                    ' When the new ticket can't be found by its ID, the same two decoded
                    ' statements run. Indice is reset to 0 so the next pass inserts a fresh row,
                    ' and the loop repeats, including folio reservation.
                    Using tblVERH As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943630495) & Indice, True)
                        If tblVERH.Rows.Count = 0 Then
                            AppGlobals.Connection.Ejecutar(StringDecoder.GetString(-943712770), False)
                            AppGlobals.Connection.Ejecutar(StringDecoder.GetString(-943703920), False)
                            Indice = 0
                            Continue Do

                        End If
                    End Using

                    Exit Do
                Loop

                ' Runs once, after the header is confirmed and before any line is stored.
                SaveStepAndAdvance()

                ' EstadoLineas records the line outcome: 0 means there are no lines, 1 means every line has a
                ' sub-problem, and 2 means at least one line lacks one. Once set to 2 it never
                ' returns to 1.
                EstadoLineas = 0
                For Each Linea As objCaptura.Captura.capLinea In GetCaptureControl().Lineas
                    If EstadoLineas = 0 Then EstadoLineas = 1
                    ' IdLinea is passed ByRef, so a line without a positive ID gets the ID SaveLine
                    ' creates, and that ID becomes the detail's characteristic index.
                    IdLinea = Linea.ID
                    ' The line's value column supplies the asset text and an additional column
                    ' supplies the asset index passed on to SaveLine.
                    SaveLine(IdLinea, CStr(Linea.Valor(StringDecoder.GetString(-943692287))), Linea.Adicional(StringDecoder.GetString(-943692250)))

                    Dim IndiceSubProblema As Long = 0
                    ' The sub-problem index is read only when the capture control has that column.
                    ' Without the column it stays 0, which forces EstadoLineas to 2.
                    If GetCaptureControl().Columnas.Contains(StringDecoder.GetString(-943642174)) Then IndiceSubProblema = Linea.Adicional(StringDecoder.GetString(-943642174))
                    If IndiceSubProblema = 0 Then EstadoLineas = 2

                    ' Either of the two permissions lets the line's service promise text be
                    ' stored; otherwise an empty string is passed. A failing SaveDetail returns
                    ' False, and the header and earlier lines remain saved.
                    If LicenseManager.HasPermission(StringDecoder.GetString(-943642325), Empresa) Or LicenseManager.HasPermission(StringDecoder.GetString(-943643032), Empresa) Then
                        If Not SaveDetail(CStr(Linea.Valor(StringDecoder.GetString(-943654078))), Linea.Adicional(StringDecoder.GetString(-943692113)), IdLinea, Linea.Adicional(StringDecoder.GetString(-943692250)), IndiceSubProblema, CStr(Linea.Valor(StringDecoder.GetString(-943693522))), Linea.Adicional(StringDecoder.GetString(-943692643))) Then Return False
                    Else
                        If Not SaveDetail(CStr(Linea.Valor(StringDecoder.GetString(-943654078))), Linea.Adicional(StringDecoder.GetString(-943692113)), IdLinea, Linea.Adicional(StringDecoder.GetString(-943692250)), IndiceSubProblema, String.Empty, Linea.Adicional(StringDecoder.GetString(-943692643))) Then Return False
                    End If
                Next

                ' Dispatch happens when there are no lines, or when all lines have a sub-problem
                ' and the step is ObjetoEnviando. With EstadoLineas = 2 the ticket is not dispatched here.
                If EstadoLineas = 0 Or (EstadoLineas = 1 And _workflowLine.Estado = Estructuras.flEstadoPaso.ObjetoEnviando) Then _workflowLine.DespacharTicketAtencion(Indice, True)

                ' The provider service event is created only for the technical support subtype,
                ' after the dispatch decision.
                Select Case _subType
                    Case Estructuras.dcSubTipoObjeto.EquipoSoporteTecnico
                        AppGlobals.Connection.CrearEventoProveedorServicio(Indice, Estructuras.dcTipoObjeto.ReportesServicio, _providerId, Estructuras.srTipoProceso.Alta, Estructuras.acTipoActividad.Ninguna, String.Empty)
                End Select

        End Select
        Return True
    End Function

    ''' <summary>
    ''' Returns True on every path. A positive Indice means the asset already exists and nothing is
    ''' written. Otherwise it inserts an asset row, one history row and event detail rows,
    ''' committing each with Guardar, and returns the new asset key through Indice.
    ''' </summary>
    Private Function SaveLine(ByRef Indice As Long, ByVal Activo As String, ByVal IndiceActivo As Long) As Boolean
        If Indice > 0 Then Return True

        'Valida si se cargo la descripcion del problema
        If Activo.Length = 0 Then
            Indice = 0
            Return True
        End If

        'Almacena el activo como no diagnosticado
        Using tblActivos As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943636845) & Indice, StringDecoder.GetString(-943681577), True, True)

            'Se obtiene el codigo de entidad
            Dim Existe As Boolean = False
            ' consecutivo stays empty when CodigoEntidad reports no existing code.
            Dim consecutivo As String = String.Empty
            Dim codigo As String = String.Empty
            AppGlobals.Connection.CodigoEntidad(Estructuras.dcTipoObjeto.ProblemaNoDiagnosticado, Empresa, Existe, codigo, String.Empty, 0, Nothing, 0)
            If Existe Then consecutivo = codigo

            Dim drActivo As DataRow = tblActivos.NewRow
            tblActivos.Rows.Add(drActivo)
            AppGlobals.Connection.ValoresPredeterminados(tblActivos, drActivo)
            drActivo.Item(StringDecoder.GetString(-943717296)) = Empresa
            drActivo.Item(StringDecoder.GetString(-943716875)) = GetClientControl().IndiceCliente
            drActivo.Item(StringDecoder.GetString(-943716409)) = Activo.ToUpper
            drActivo.Item(StringDecoder.GetString(-943662848)) = IndiceActivo
            drActivo.Item(StringDecoder.GetString(-943717558)) = GetClientControl().IndiceDireccion
            drActivo.Item(StringDecoder.GetString(-943714849)) = Estructuras.srEstadoServicio.Activo
            drActivo.Item(StringDecoder.GetString(-943703114)) = consecutivo
            ' Val reads leading digits only. For example, "00125" is stored as 125, "12AB" as 12,
            ' and an empty or non-numeric code such as "AB12" as 0.
            drActivo.Item(StringDecoder.GetString(-943636810)) = CLng(Val(consecutivo))
            drActivo.Item(StringDecoder.GetString(-943696601)) = 1
            AppGlobals.Connection.Guardar(StringDecoder.GetString(-943681577), True)
            ' Indice now holds the new asset key. The history and event rows below use it, and so
            ' does the caller through ByRef.
            Indice = CLng(drActivo.Item(StringDecoder.GetString(-943717056)))
            drActivo = Nothing
        End Using

        ' The history row links the new asset key to the client and the client's current address.
        Using tblHActivo As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943636800), StringDecoder.GetString(-943681577), False, True)
            Dim drHActivo As DataRow = tblHActivo.NewRow
            tblHActivo.Rows.Add(drHActivo)
            AppGlobals.Connection.ValoresPredeterminados(tblHActivo, drHActivo)
            drHActivo.Item(StringDecoder.GetString(-943717296)) = Empresa
            drHActivo.Item(StringDecoder.GetString(-943716875)) = GetClientControl().IndiceCliente
            drHActivo.Item(StringDecoder.GetString(-943700982)) = Indice
            drHActivo.Item(StringDecoder.GetString(-943698694)) = GetClientControl().IndiceDireccion
            AppGlobals.Connection.Guardar(StringDecoder.GetString(-943681577), True)
            drHActivo = Nothing
        End Using

        ' One detail row pairs the asset key with each event ID the company query returns. With no
        ' events, Guardar still runs and adds nothing.
        Using tblDetalleHistoricoActivo As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943636762) & CStr(Indice), StringDecoder.GetString(-943681577), False, True)
            Using tblEventos As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943638238) & CStr(Empresa) & StringDecoder.GetString(-943638181), True)

                For Each drEvento As DataRow In tblEventos.Rows
                    Dim drDetalleHistorico As DataRow = tblDetalleHistoricoActivo.NewRow
                    tblDetalleHistoricoActivo.Rows.Add(drDetalleHistorico)
                    drDetalleHistorico.Item(StringDecoder.GetString(-943717296)) = Indice
                    drDetalleHistorico.Item(StringDecoder.GetString(-943716875)) = CLng(drEvento.Item(StringDecoder.GetString(-943717056)))
                    drDetalleHistorico = Nothing

                Next

            End Using
            AppGlobals.Connection.Guardar(StringDecoder.GetString(-943681577), True)

        End Using
        Return True
    End Function

    ''' <summary>
    ''' Reserves the next problem number, resolves an address, and inserts one detail row linked to
    ''' the current ticket (Indice) and its folio. It saves twice so the row can carry its own
    ''' generated key in a second column. It returns False only when the number lookup is negative.
    ''' </summary>
    Private Function SaveDetail(ByVal DescripcionProblema As String, ByVal IndiceActivo As Long, ByVal IndiceCaracteristica As Long, ByVal Caracteristica As Long, ByVal IndiceSubProblema As Long, ByVal PromesaServicio As String, ByVal IndiceEstado As Long) As Boolean
        Dim IndiceDireccion As Long, IndiceNuevo As Long, IndiceAnterior As Long
        Dim IndiceFolio As Long

        ' The entity code lookup is incremented by one. For example, -5 becomes -4 and aborts with
        ' a message, while -1 becomes 0 and carries on.
        Dim Numero As Long = AppGlobals.Connection.CodigoEntidad(Estructuras.dcTipoObjeto.Problema, Empresa, False, String.Empty, String.Empty, IndiceFolio, Nothing, 0) + 1
        If Numero < 0 Then
            MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Nombre, StringDecoder.GetString(-943681577), 8, String.Empty), MsgBoxStyle.Information, StringDecoder.GetString(-943712925))
            Return False
        End If

        ' The number climbs until GuardarCodigoEntidad accepts it. If 41 is taken, 42 is tried
        ' next, and so on.
        Do While Not AppGlobals.Connection.GuardarCodigoEntidad(Estructuras.dcTipoObjeto.Problema, Empresa, String.Empty, Numero)
            Numero += 1
        Loop

        ' The equipment row for IndiceCaracteristica supplies the address and the previous index.
        ' Without a row both stay 0.
        Using tblEquipo As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943630457) & CStr(IndiceCaracteristica), True)
            If tblEquipo.Rows.Count > 0 Then
                With tblEquipo.Rows(0)
                    IndiceDireccion = CLng(.Item(StringDecoder.GetString(-943717558)))
                    IndiceAnterior = CLng(.Item(StringDecoder.GetString(-943703060)))
                End With
            End If
        End Using

        ' Address order: the equipment's address, then IndiceEstado when nonzero, then the client
        ' control's address. For example, no equipment address and IndiceEstado 7 gives 7.
        If IndiceDireccion = 0 Then
            If IndiceEstado = 0 Then
                IndiceDireccion = GetClientControl().IndiceDireccion
            Else
                IndiceDireccion = IndiceEstado
            End If
        End If

        'Guarda la caracteristica del activo
        Using tblCaract As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943639809) & CStr(IndiceNuevo), StringDecoder.GetString(-943681577), True, True)
            Dim txtCampo As TextBox
            ' IndiceNuevo is still 0 when the table is queried, so the new row is appended to a
            ' table opened on key 0.
            Dim drCaracteristica As DataRow = tblCaract.NewRow
            tblCaract.Rows.Add(drCaracteristica)
            AppGlobals.Connection.ValoresPredeterminados(tblCaract, drCaracteristica)
            drCaracteristica.Item(StringDecoder.GetString(-943717296)) = Empresa
            drCaracteristica.Item(StringDecoder.GetString(-943716875)) = GetClientControl().IndiceCliente
            drCaracteristica.Item(StringDecoder.GetString(-943700982)) = IndiceDireccion
            drCaracteristica.Item(StringDecoder.GetString(-943717850)) = Estructuras.dcTipoObjeto.Problema
            drCaracteristica.Item(StringDecoder.GetString(-943715989)) = String.Empty
            drCaracteristica.Item(StringDecoder.GetString(-943715995)) = Numero
            drCaracteristica.Item(StringDecoder.GetString(-943714849)) = Estructuras.dcTipoObjeto.TicketAtencion
            drCaracteristica.Item(StringDecoder.GetString(-943714839)) = DescripcionProblema
            drCaracteristica.Item(StringDecoder.GetString(-943665329)) = LicenseManager.CurrentUser.ID
            drCaracteristica.Item(StringDecoder.GetString(-943704649)) = LicenseManager.CurrentUser.Nombre
            drCaracteristica.Item(StringDecoder.GetString(-943700673)) = IndiceAnterior
            drCaracteristica.Item(StringDecoder.GetString(-943689321)) = IndicePadre

            ' Each text box is fetched, passed to FormatoValor with its field type (date for the
            ' third, text for the second and fifth), and handed back through its setter.
            txtCampo = GetTextBoxThird()
            drCaracteristica.Item(StringDecoder.GetString(-943716319)) = AppGlobals.Functions.FormatoValor(txtCampo, Estructuras.tvTipoCampo.Fecha, 0)
            SetTextBoxThird(txtCampo)

            txtCampo = GetTextBoxSecond()
            drCaracteristica.Item(StringDecoder.GetString(-943715876)) = AppGlobals.Functions.FormatoValor(txtCampo, Estructuras.tvTipoCampo.Texto, 0)
            SetTextBoxSecond(txtCampo)

            txtCampo = GetTextBoxFifth()
            drCaracteristica.Item(StringDecoder.GetString(-943694233)) = AppGlobals.Functions.FormatoValor(txtCampo, Estructuras.tvTipoCampo.Texto, 0)
            SetTextBoxFifth(txtCampo)

            drCaracteristica.Item(StringDecoder.GetString(-943656568)) = CLng(GetClickableButton().Tag)
            ' The ticket key Indice goes into two separate columns of the detail row.
            drCaracteristica.Item(StringDecoder.GetString(-943656548)) = Indice
            drCaracteristica.Item(StringDecoder.GetString(-943640443)) = IndiceCaracteristica
            drCaracteristica.Item(StringDecoder.GetString(-943640437)) = Caracteristica
            drCaracteristica.Item(StringDecoder.GetString(-943687729)) = Estructuras.dcEstadoDocumento.Pendiente
            drCaracteristica.Item(StringDecoder.GetString(-943699599)) = IndiceSubProblema
            drCaracteristica.Item(StringDecoder.GetString(-943694223)) = PromesaServicio
            drCaracteristica.Item(StringDecoder.GetString(-943699129)) = Indice
            drCaracteristica.Item(StringDecoder.GetString(-943665947)) = Estructuras.dcTipoObjeto.ReportesServicio
            drCaracteristica.Item(StringDecoder.GetString(-943687676)) = IndiceFolio
            drCaracteristica.Item(StringDecoder.GetString(-943699609)) = IndiceActivo

            'almacena los datos del activo
            AppGlobals.Connection.Guardar(StringDecoder.GetString(-943681577), False)
            ' The first Guardar generates the row's key. It is then copied into another column of
            ' the same row and saved again, so this order can't be reversed.
            IndiceNuevo = CLng(drCaracteristica.Item(StringDecoder.GetString(-943717056)))

            drCaracteristica.Item(StringDecoder.GetString(-943640417)) = IndiceNuevo
            AppGlobals.Connection.Guardar(StringDecoder.GetString(-943681577), True)
            drCaracteristica = Nothing
        End Using

        Return True
    End Function

    ''' <summary>
    ''' Reloads _clientRecord for the client in the control before refreshing the lock state and the
    ''' title, because TituloVentana reads _clientRecord.RazonSocial. It always returns True.
    ''' </summary>
    Private Function ShowClientData() As Boolean
        AppGlobals.Variables.MostrarDatosCliente(AppGlobals.Connection, _clientRecord, GetClientControl().IndiceCliente, True, Empresa, 0)
        UpdateLockState()
        TituloVentana()
        ShowClientData = True
    End Function

#End Region

#Region "Funciones / Procedimientos Protegidos"

    ''' <summary>
    ''' Has effect only on new documents: it selects the tab IndiceContenido and shows the save
    ''' option.
    ''' </summary>
    Protected Overrides Sub Modificar(ByVal IndiceContenido As Long)
        If Not Nuevo Then Exit Sub
        ObtenerFichas().BotonSeleccionado(False, False) = IndiceContenido
        MostrarGuardar(True)
    End Sub

    ''' <summary>
    ''' When tab 1 is being modified, it is marked as not loaded and its view state is applied
    ''' again, so its data is loaded afresh next time. The save option is hidden in every case.
    ''' </summary>
    Protected Overrides Sub Cancelar()
        If ObtenerFichas().BotonModificando(1) Then
            ObtenerFichas().BotonCargado(1) = False

            ApplyViewState(1)
        End If

        MostrarGuardar(False)

    End Sub

    Protected Overrides Sub TituloVentana()
        Try
            ' Keeps the text before the first decoded separator, then appends the separator,
            ' serie-folio, a second decoded separator and the client's business name. If the
            ' separator is absent, InStr gives 0, Substring(0, -1) throws, and the empty Catch
            ' leaves the title unchanged.
            Me.Text = Me.Text.Substring(0, InStr(Me.Text, StringDecoder.GetString(-943711179)) - 1) & StringDecoder.GetString(-943711179) & GetDocumentFolioControl().SerieFolio & StringDecoder.GetString(-943680817) & _clientRecord.RazonSocial

        Catch ex As Exception

        End Try

    End Sub

    Protected Overrides Sub BorrarPrincipal()
        ' Adds nothing beyond the base behaviour.
        MyBase.BorrarPrincipal()
    End Sub

#End Region

End Class
