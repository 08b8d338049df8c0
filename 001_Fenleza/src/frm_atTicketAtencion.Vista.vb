' Builds one section of the ticket form the first time that section is shown, keyed by
' mIndiceBoton and by whether the record is new. For a new record, section 1 is reset to an empty,
' open document that is ready for a customer to be chosen. For an existing record, section 1 reads
' the ticket row from the database and fills the fields, folio, customer and notes. It also builds
' a workflow-step object and sets which toolbar buttons show, from the row's flags, the document
' state, the step state and the user's permissions. Sections 5 to 7 hand that step's process-line
' index to their object panels, so they depend on section 1 having loaded first.
Imports DrataLor

Partial Class frm_atTicketAtencion
    Inherits frmDatos

    ''' <summary>
    ''' Returns at once when ObtenerFichas() already marks this index as loaded, so the reads below
    ''' run once per section while that flag stays set.
    ''' </summary>
    Private Sub ApplyViewState(ByVal mIndiceBoton As Long)
        If ObtenerFichas().BotonCargado(mIndiceBoton) Then Exit Sub
        If Nuevo Then
            ' This Select is inverted: its single Case compares mIndiceBoton with the constant 1,
            ' so a new record builds only section 1. Any other index does nothing here and is not
            ' marked loaded, because the flag updates at the end of the method sit in the Else
            ' branch.
            Select Case 1
                Case mIndiceBoton
                    ' Prepares the customer control for workflow objects; the last argument is
                    ' whether the user holds the named permission in this company.
                    Me.GetCustomerControl().Iniciar(AppGlobals.Connection, My.Application.Info, Me.Empresa, Estructuras.dcTipoObjeto.tsk_FlujoTrabajo, True, LicenseManager.HasPermission(StringTable.GetString(-943642999), Me.Empresa))
                    ' Releases any workflow step left over from a previously shown record, because
                    ' a new record has none.
                    If Me._workflowLine IsNot Nothing Then
                        Me._workflowLine.Dispose()
                        Me._workflowLine = Nothing
                    End If
                    IsProcessed = False
                    IsFinalized = False
                    ' Section 1 is marked here because the shared flag updates at the end of the
                    ' method run only for existing records.
                    ObtenerFichas().BotonModificando(1) = False
                    ObtenerFichas().BotonCargado(1) = True
                    Me.GetPanelEighth().Visible = False
                    Me.GetPanelNinth().Visible = False
                    ' A Tag of 0 and empty text mean that no workflow is chosen yet; the
                    ' existing-record path stores the workflow index in Tag.
                    Me.GetClickableButton().Tag = 0
                    Me.GetClickableButton().Text = String.Empty
                    Me.GetLineGrid().Hide()
                    Me.GetRightPanel().Hide()
                    ' New documents start as Abierto, and the folio control is told to load a new,
                    ' blank folio.
                    _documentState = Estructuras.dcEstadoDocumento.Abierto
                    Me.GetDocumentFolioControl().CargarNuevo(True, String.Empty, String.Empty)
                    Me.GetPanelSeventh().Visible = True
                    IndicePadre = 0
                    _agendaIndex = 0
                    IndiceHorario = 0
                    ' When the customer control has no client (index 0), its save controls are
                    ' shown so that one can be captured.
                    If Me.GetCustomerControl().IndiceCliente = 0 Then
                        Me.GetCustomerControl().MostrarGuardar(True, True)
                    End If
                    Me.GetCompletionPanel().Hide()
                    ' The client selector appears when the licence allows more than four
                    ' terminals; for example, 5 shows it and 4 hides it.
                    Me.GetClientSelector().Visible = (LicenseManager.MaxTerminals > 4)
                    Me.GetDocumentFolioControl().Visible = False
                    MostrarGuardar(True)
            End Select
        Else
            Select Case mIndiceBoton
                Case 1
                    ' For an existing record the selector is hidden and the folio is shown,
                    ' because the customer and folio come from the stored row.
                    Me.GetClientSelector().Visible = False
                    Me.GetDocumentFolioControl().Visible = True
                    Me.GetCustomerControl().Iniciar(AppGlobals.Connection, My.Application.Info, Me.Empresa, Estructuras.dcTipoObjeto.tsk_FlujoTrabajo, True, LicenseManager.HasPermission(StringTable.GetString(-943642999), Me.Empresa))
                    ' The ticket row is fetched by appending Me.Indice to the query text; the
                    ' Finally below disposes mTbl whichever branch runs.
                    Dim mTbl As DataTable = AppGlobals.Connection.Consultar(StringTable.GetString(-943642584) & Me.Indice, True)
                    Dim lDr As DataRow
                    Dim lAgregar As ToolStrip
                    Dim lHora As DateTime
                    Dim lTblComplementos As Data.DataTable
                    Dim lHorarios As Collection
                    Try
                        ' When there is no row, the refresh timer is started and the timer check
                        ' after the Try exits the Select, so nothing below is filled. The section
                        ' is still marked loaded at the end.
                        If mTbl.Rows.Count = 0 Then
                            Me.GetRefreshTimer().Start()
                        Else
                            ' Binds the form's fields from the table; the named columns of the
                            ' first row are then copied into the indices, the folio and the
                            ' customer control.
                            AppGlobals.Connection.CargarCamposVentana(Me, Me.Campos, mTbl, StringTable.GetString(-943639578), False)
                            lDr = mTbl.Rows(0)
                            IndiceHorario = (lDr.Item(StringTable.GetString(-943640443)))
                            IndiceObjetoActual = (lDr.Item(StringTable.GetString(-943699609)))
                            _lastTicketId = lDr.Item(StringTable.GetString(-943699603))
                            _agendaIndex = (lDr.Item(StringTable.GetString(-943699573)))
                            Me.GetDocumentFolioControl().IndiceFolio = lDr.Item(StringTable.GetString(-943687676))
                            Me.GetDocumentFolioControl().Serie = lDr.Item(StringTable.GetString(-943715989))
                            Me.GetDocumentFolioControl().Folio = lDr.Item(StringTable.GetString(-943715995))
                            Me.GetLineGrid().Show()
                            ' The grid shows the row's date-time field. The right label's Tag
                            ' keeps another date, which is later formatted into the label's text
                            ' and can serve as the end point for elapsed time.
                            Me.GetLineGrid().SetValue(CDate(lDr.Item(StringTable.GetString(-943714845))), Estructuras.tvTipoCampo.fch_FechaHora, lDr.Item(StringTable.GetString(-943704649)))
                            Me.GetRightLabel().Tag = CDate(lDr.Item(StringTable.GetString(-943706937)))
                            Me.GetCustomerControl().IndiceCliente = lDr.Item(StringTable.GetString(-943716875))
                            Me.GetCustomerControl().IndiceDireccion = lDr.Item(StringTable.GetString(-943700982))
                            Me.GetCustomerControl().MostrarGuardar(False, False)
                            IndicePadre = lDr.Item(StringTable.GetString(-943689321))
                            ShowClientData()
                            _documentState = lDr.Item(StringTable.GetString(-943687729))
                            Me.GetDocumentFolioControl().EstadoDocumento(_documentState, Nothing)
                            ' Tag holds the workflow index as a Long, and the button text holds
                            ' its display name; both come from the same column.
                            Me.GetClickableButton().Tag = CLng(lDr.Item(StringTable.GetString(-943656568)))
                            Me.GetClickableButton().Text = AppGlobals.Variables.MostrarNombreFlujoTrabajo(AppGlobals.Connection, lDr.Item(StringTable.GetString(-943656568)))
                            ' Each note column fills its text box only when it is not DBNull, and
                            ' either one sets _hasNotes.
                            If lDr.Item(StringTable.GetString(-943704707)) IsNot System.DBNull.Value Then Me.GetNoteTextBox().Text = lDr.Item(StringTable.GetString(-943704707)) : _hasNotes = True
                            If lDr.Item(StringTable.GetString(-943704674)) IsNot System.DBNull.Value Then Me.GetSearchTextBox().Text = lDr.Item(StringTable.GetString(-943704674)) : _hasNotes = True
                            AppGlobals.Functions.BotonVisible(GetToolStripSecond(), StringTable.GetString(-943684645), False, True)
                            AppGlobals.Functions.BotonVisible(GetToolStripSecond(), StringTable.GetString(-943682002), False, True)
                            ' With the flag nonzero and the count above zero (for example flag 1,
                            ' count 3), the first button shows and the second hides. With the flag
                            ' nonzero and a count of 0, the two are reversed. With the flag at
                            ' zero, both are hidden.
                            If CByte(lDr.Item(StringTable.GetString(-943665152))) <> 0 Then
                                If CLng(lDr.Item(StringTable.GetString(-943693849))) > 0 Then
                                    AppGlobals.Functions.BotonVisible(GetToolStripSecond(), StringTable.GetString(-943643106), True, True)
                                    AppGlobals.Functions.BotonVisible(GetToolStripSecond(), StringTable.GetString(-943643135), False, True)
                                Else
                                    AppGlobals.Functions.BotonVisible(GetToolStripSecond(), StringTable.GetString(-943643106), False, True)
                                    AppGlobals.Functions.BotonVisible(GetToolStripSecond(), StringTable.GetString(-943643135), True, True)
                                End If
                            Else
                                AppGlobals.Functions.BotonVisible(GetToolStripSecond(), StringTable.GetString(-943643106), False, True)
                                AppGlobals.Functions.BotonVisible(GetToolStripSecond(), StringTable.GetString(-943643135), False, True)
                            End If
                            ' The previous step is disposed before a step is built for this
                            ' ticket; the folio control then displays that step's state.
                            If Me._workflowLine IsNot Nothing Then
                                Me._workflowLine.Dispose()
                                Me._workflowLine = Nothing
                            End If
                            Me._workflowLine = New clsLineaFlujoTrabajo(lDr.Item(StringTable.GetString(-943714588)), Me.Indice, Estructuras.dcTipoObjeto.tsk_TicketSoporte, AppGlobals.Connection)
                            Me.GetDocumentFolioControl().EstadoPaso(Me._workflowLine)
                            ' PuedeTerminar needs this flag to equal 1 and the document to be
                            ' other than Abierto. OcultarBotones needs another flag to equal 1 and
                            ' the state to be Terminado. For example, flag 1 with state Terminado
                            ' gives PuedeTerminar True.
                            PuedeTerminar = CByte(lDr.Item(StringTable.GetString(-943704769))) = 1 And _documentState <> Estructuras.dcEstadoDocumento.Abierto
                            OcultarBotones = CByte(lDr.Item(StringTable.GetString(-943665152))) = 1 And _documentState = Estructuras.dcEstadoDocumento.Terminado
                            ' The first toolbar's button stays visible unless OcultarBotones is
                            ' set.
                            If Not OcultarBotones Then
                                AppGlobals.Functions.BotonVisible(GetToolStripFirst(), StringTable.GetString(-943642316), True, True)
                            Else
                                AppGlobals.Functions.BotonVisible(GetToolStripFirst(), StringTable.GetString(-943642316), False, True)
                            End If
                            ' And binds tighter than Or. The button is therefore hidden when the
                            ' step is not Pendiente, when the document is Terminado or Elaborando,
                            ' or when the user is both absent from UsuariosProgramados and lacks
                            ' the permission. Otherwise it shows only when PuedeTerminar is False.
                            ' The user ID is searched for between two fixed strings.
                            If Me._workflowLine.Estado <> Estructuras.flEstadoPaso.Pendiente Or _documentState = Estructuras.dcEstadoDocumento.Terminado Or _documentState = Estructuras.dcEstadoDocumento.Elaborando Or Not Me._workflowLine.UsuariosProgramados.Contains(StringTable.GetString(-943689454) & LicenseManager.CurrentUser.ID & StringTable.GetString(-943683999)) And Not LicenseManager.HasPermission(StringTable.GetString(-943641749), Me.Empresa) Then
                                AppGlobals.Functions.BotonVisible(GetToolStripSecond(), StringTable.GetString(-943642667), False, True)
                            Else
                                AppGlobals.Functions.BotonVisible(GetToolStripSecond(), StringTable.GetString(-943642667), Not PuedeTerminar, True)
                            End If
                            ' This is the same test with a different permission; here it can only
                            ' hide its button, never show it.
                            If Me._workflowLine.Estado <> Estructuras.flEstadoPaso.Pendiente Or _documentState = Estructuras.dcEstadoDocumento.Terminado Or _documentState = Estructuras.dcEstadoDocumento.Elaborando Or Not Me._workflowLine.UsuariosProgramados.Contains(StringTable.GetString(-943689454) & LicenseManager.CurrentUser.ID & StringTable.GetString(-943683999)) And Not LicenseManager.HasPermission(StringTable.GetString(-943640834), Me.Empresa) Then
                                AppGlobals.Functions.BotonVisible(GetToolStripSecond(), StringTable.GetString(-943643135), False, True)
                            End If
                            _subType = lDr(StringTable.GetString(-943706931))
                            ' For the two advance-invoicing subtypes, when both flags hold, the
                            ' button depends on pending requests for _lastTicketId. It is shown
                            ' when there are no such rows, or when the first row's flag equals 1;
                            ' otherwise it keeps its earlier state.
                            If PuedeTerminar And OcultarBotones And (_subType = Estructuras.dcSubTipoObjeto.um_TicketFacturacionControAnticipado Or _subType = Estructuras.dcSubTipoObjeto.um_RefacturacionControAnticipado) Then
                                Dim lSolicitudesPendientes As Data.DataTable
                                lSolicitudesPendientes = AppGlobals.Connection.Consultar(StringTable.GetString(-943641741) & _lastTicketId & StringTable.GetString(-943703518), True)
                                Try
                                    If lSolicitudesPendientes.Rows.Count > 0 Then
                                        If CByte(lSolicitudesPendientes.Rows(0).Item(StringTable.GetString(-943704759))) = 1 Then
                                            AppGlobals.Functions.BotonVisible(GetToolStripSecond(), StringTable.GetString(-943711011), True, True)
                                        End If
                                    Else
                                        AppGlobals.Functions.BotonVisible(GetToolStripSecond(), StringTable.GetString(-943711011), True, True)
                                    End If
                                Finally
                                    If lSolicitudesPendientes IsNot Nothing Then lSolicitudesPendientes.Dispose()
                                End Try
                            End If
                            Select Case _subType
                                Case Estructuras.dcSubTipoObjeto.um_SolicitudBoletoTransporte
                                    ' Find also searches child items, so the separator and the
                                    ' button are added only when no item with that name exists
                                    ' yet. Each addition goes through a Get and Set pair so that
                                    ' the strip is written back.
                                    If GetToolStripSecond().Items.Find(StringTable.GetString(-943641609), True).Length = 0 Then
                                        lAgregar = GetToolStripSecond()
                                        AppGlobals.AddToolStripSeparator(lAgregar, StringTable.GetString(-943642091), String.Empty)
                                        Me.SetToolStripSecond(lAgregar)
                                        lAgregar = GetToolStripSecond()
                                        AppGlobals.AddToolStripButton(Me.Nombre, lAgregar, StringTable.GetString(-943641609), 15, String.Empty, String.Empty, 0, AddressOf Me.BarraBotonClick, StringTable.GetString(-943681953), 3)
                                        Me.SetToolStripSecond(lAgregar)
                                    End If
                            End Select
                            ' Elapsed times use the company's business-hours schedule, which is
                            ' released at the end of this block. For Elaborando documents no times
                            ' are computed and the completion panel is hidden.
                            If _documentState <> Estructuras.dcEstadoDocumento.Elaborando Then
                                lHorarios = AppGlobals.Functions.IniciarHorariosHabil(AppGlobals.Connection, Me.Empresa, Estructuras.dcTipoObjeto.Todos, 0)
                                If CrearMenus Then
                                    ' With menus, the tenth label shows business time from the
                                    ' start date to one date column. When the flag is 1, the
                                    ' twelfth label shows business time to another date column.
                                    ' Both are shown in days.
                                    Me.GetLabelTenth().Text = AppGlobals.Functions.MostrarTiempo(AppGlobals.Functions.CalcularHorarioHabil(lHorarios, CDate(lDr.Item(StringTable.GetString(-943714845))), CDate(lDr.Item(StringTable.GetString(-943715924)))), Estructuras.grTipoTiempo.tpt_Dias)
                                    If CByte(lDr.Item(StringTable.GetString(-943665152))) = 1 Then Me.GetLabelTwelfth().Text = AppGlobals.Functions.MostrarTiempo(AppGlobals.Functions.CalcularHorarioHabil(lHorarios, CDate(lDr.Item(StringTable.GetString(-943714845))), CDate(lDr.Item(StringTable.GetString(-943687693)))), Estructuras.grTipoTiempo.tpt_Dias)
                                Else
                                    ' Without menus, the end point is the date kept in the right
                                    ' label's Tag. The twelfth label uses the date of the first
                                    ' complement row for this ticket, and stays unchanged when
                                    ' there are no complement rows.
                                    Me.GetLabelTenth().Text = AppGlobals.Functions.MostrarTiempo(AppGlobals.Functions.CalcularHorarioHabil(lHorarios, CDate(lDr.Item(StringTable.GetString(-943714845))), CDate(lDr.Item(StringTable.GetString(-943706937)))), Estructuras.grTipoTiempo.tpt_Dias)
                                    If CByte(lDr.Item(StringTable.GetString(-943665152))) = 1 Then
                                        lTblComplementos = AppGlobals.Connection.Consultar(StringTable.GetString(-943642074) & Me.Indice & StringTable.GetString(-943642018) & Estructuras.dcTipoObjeto.tsk_TicketSoporte, True)
                                        Try
                                            If lTblComplementos.Rows.Count > 0 Then
                                                lHora = CDate(lTblComplementos.Rows(0).Item(StringTable.GetString(-943714845)))
                                                Me.GetLabelTwelfth().Text = AppGlobals.Functions.MostrarTiempo(AppGlobals.Functions.CalcularHorarioHabil(lHorarios, CDate(lDr.Item(StringTable.GetString(-943714845))), lHora), Estructuras.grTipoTiempo.tpt_Dias)
                                            End If
                                        Finally
                                            If lTblComplementos IsNot Nothing Then lTblComplementos.Dispose()
                                        End Try
                                    End If
                                End If
                                AppGlobals.Functions.TerminarHorariosHabil(lHorarios)
                            Else
                                Me.GetCompletionPanel().Hide()
                            End If
                        End If
                    Finally
                        If mTbl IsNot Nothing Then mTbl.Dispose()
                    End Try
                    ' This check covers the no-row case. Everything below reads values taken from
                    ' the row, such as the right label's Tag, so it is skipped while the timer
                    ' runs.
                    If Me.GetRefreshTimer().Enabled Then Exit Select
                    ' Rows and workflow state are loaded only after the header fields and
                    ' _workflowLine have been set above.
                    Me.LoadTicketRows()
                    Me.ApplyWorkflowState()
                    ' Message 16 or 20 is chosen by CrearMenus and then joined to the formatted
                    ' Tag date.
                    If Not Me.CrearMenus Then
                        Me.GetRightLabel().Text = AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, StringTable.GetString(-943717423), 16, String.Empty) & StringTable.GetString(-943718069) & AppGlobals.Functions.Formato(CDate(Me.GetRightLabel().Tag), Estructuras.tvTipoCampo.fch_FechaHora, 0, True, False)
                    Else
                        Me.GetRightLabel().Text = AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, StringTable.GetString(-943717423), 20, String.Empty) & StringTable.GetString(-943718069) & AppGlobals.Functions.Formato(CDate(Me.GetRightLabel().Tag), Estructuras.tvTipoCampo.fch_FechaHora, 0, True, False)
                    End If

                    Me.GetPanelEighth().Visible = CrearMenus
                    Me.GetPanelNinth().Visible = False
                    Me.GetPanelSeventh().Visible = True

                    ' A subtype of 0 leaves SubTipoObjeto as it was.
                    If _subType <> 0 Then Me.SubTipoObjeto = _subType
                    ' Cancel is offered when the document is not Elaborando, the subtype is not
                    ' one of the three cancelled subtypes, and the user holds the permission.
                    If _documentState <> Estructuras.dcEstadoDocumento.Elaborando And _subType <> Estructuras.dcSubTipoObjeto.um_TicketVentaCancelado And _subType <> Estructuras.dcSubTipoObjeto.um_TicketTraspasoCancelado And _subType <> Estructuras.dcSubTipoObjeto.um_TicketCompraCancelado Then
                        If LicenseManager.HasPermission(StringTable.GetString(-943642016), Me.Empresa) Then
                            Me.MostrarCancelar(GetToolStripSecond())
                        End If
                    End If
                    ' For Elaborando documents, these four buttons are hidden, overriding the
                    ' choices made above.
                    If _documentState = Estructuras.dcEstadoDocumento.Elaborando Then
                        AppGlobals.Functions.BotonVisible(GetToolStripFirst(), StringTable.GetString(-943642316), False, False)
                        AppGlobals.Functions.BotonVisible(GetToolStripSecond(), StringTable.GetString(-943643106), False, True)
                        AppGlobals.Functions.BotonVisible(GetToolStripSecond(), StringTable.GetString(-943643135), False, True)
                        AppGlobals.Functions.BotonVisible(GetToolStripSecond(), StringTable.GetString(-943642667), False, True)
                    End If
                    ' The column stays visible only for Abierto and Posponer documents.
                    If _documentState <> Estructuras.dcEstadoDocumento.Abierto And _documentState <> Estructuras.dcEstadoDocumento.Posponer Then
                        Me.GetItemsGrid().Columns(StringTable.GetString(-943642622)).Visible = False
                    End If
                    Me.GetRightPanel().Visible = PuedeTerminar

                    AppGlobals.ShowNotesForType(Me, Estructuras.dcTipoObjeto.tsk_TicketSoporte, Indice)

                    ' A cancelled sale ticket hides this button. Otherwise, Posponer is offered
                    ' when the ticket can be finished and the items grid has no rows.
                    If _subType = Estructuras.dcSubTipoObjeto.um_TicketVentaCancelado Then
                        AppGlobals.Functions.BotonVisible(GetToolStripSecond(), StringTable.GetString(-943643135), False, True)
                    ElseIf PuedeTerminar And Me.GetItemsGrid().Rows.Count = 0 Then
                        Me.MostrarPosponer(GetToolStripSecond())
                    End If

                ' Sections 5 to 7 read the _workflowLine that section 1 built, so section 1 must
                ' have loaded a row first or this reference is Nothing.
                Case 5
                    Me.GetTopObjectPanel().AplicarIndiceProcesoLineaFlujoTrabajo = Me._workflowLine.IndiceProcesoLineaFlujoTrabajo

                Case 6
                    Me.GetBottomObjectPanel().AplicarIndiceProcesoLineaFlujoTrabajo = Me._workflowLine.IndiceProcesoLineaFlujoTrabajo

                Case 7
                    Me.GetMiddleObjectPanel().AplicarIndiceProcesoLineaFlujoTrabajo = Me._workflowLine.IndiceProcesoLineaFlujoTrabajo
            End Select
            ' This runs for every index in the existing-record branch, whether or not a Case
            ' matched. The early return at the top therefore stops later calls for the same index.
            ObtenerFichas().BotonModificando(mIndiceBoton) = False
            ObtenerFichas().BotonCargado(mIndiceBoton) = True
        End If
    End Sub
End Class
