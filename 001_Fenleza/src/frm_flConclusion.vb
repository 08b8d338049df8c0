' Records the conclusion of an earlier client document (an attention ticket, an appointment, a
' call record or a contract-alteration document) as either a ticket conclusion or a contract
' service, and ties it into the workflow line. Cargar picks the object type from the earlier
' document's type, builds the toolbar and fills the client header. FichaClick then prepares and
' loads tab 1: a new document starts a folio and a workflow step, while a saved one is read back
' from its record. The user chooses an action through ActionButton and picks one option in each
' generated combo panel. Guardar validates these choices, writes the header, lines and model
' document, updates the earlier document, and closes the window if the document is new.
' mTipoObjeto, the earlier document fields, LineaFlujoTrabajo and ActionButton.Tag are shared by
' nearly every method, so changing one affects loading, validation and saving.
Imports DrataLor
Imports DrataLor.Estructuras

''' <summary>
''' Forma de conclusión para clientes
''' </summary>
Public Class frm_flConclusion
    Inherits Fenleza.frmDatos
    ''' <summary>
    ''' Set to Iniciando for a new document and read from the saved record otherwise. It is set to
    ''' Cancelado after LiberarDocumento's dialog ends without being cancelled, and it is passed to
    ''' FolioControl so the folio shows the state.
    ''' </summary>
    Private mEstadoDocumento As dcEstadoDocumento
    ''' <summary>
    ''' Index of the client this conclusion belongs to. It comes from Cargar and is overwritten from
    ''' the saved record. Zero makes ExpedienteCliente do nothing, and ValidarCampos checks required
    ''' process fields only when it is above zero.
    ''' </summary>
    Private mIndiceCliente As Long
    ''' <summary>
    ''' For a new document this is looked up from the earlier document; for a saved one it is read
    ''' from the record. It is written into the header row and passed to the required-field check in
    ''' ValidarCampos.
    ''' </summary>
    Private mIndiceDireccionAdicional As Long
    ''' <summary>
    ''' Type of this document. The code only ever assigns ConclusionTicketAtencion or
    ''' AlterarContratoServicio. It selects the folio series, the logo, the toolbar buttons, the
    ''' queries and the trackers disposed after saving. If the earlier type matches no case, it
    ''' keeps whatever value it already had.
    ''' </summary>
    Private mTipoObjeto As dcTipoObjeto
    ''' <summary>
    ''' Set only by InformacionDocumentoEnlaceSeleccion from the type found for the chosen action.
    ''' When it is not SinDefinir, ValidarCampos opens the linked document and Guardar saves it
    ''' afterwards through FrmTicketPlan.
    ''' </summary>
    Private mTipoObjetoDocumentoEnlace As dcTipoObjeto
    ''' <summary>
    ''' Type and index of the document being concluded. They are taken from Cargar for new documents
    ''' and from the saved record otherwise. They drive the type mapping, the update of the earlier
    ''' document, and which related button is shown.
    ''' </summary>
    Private mTipoDocumentoAnterior As dcTipoObjeto
    Private mIndiceDocumentoAnterior As Long
    ''' <summary>
    ''' Workflow given to Cargar as a Long and cast here. SinDefinir means the workflow line's own
    ''' workflow is used when advancing a new service document.
    ''' </summary>
    Private FlujoTrabajoP As flFlujoTrabajo
    ''' <summary>
    ''' Secondary form used for a linked document. MostrarDocumentoRelacionado disposes any previous
    ''' instance before replacing it, and Guardar or ValidarCampos dispose it once it has been used.
    ''' </summary>
    Private FrmTicketPlan As frmDatos = Nothing
    ''' <summary>
    ''' Passed to MostrarDatosCliente when loading. It is then read for the header panel and for the
    ''' client name that TituloVentana appends to the window title.
    ''' </summary>
    Private clienteCliente As celCliente

    Public Overrides Sub Cargar(ByVal mIndice As Long, ByVal mEmpresa As Long, ByVal mIndiceCliente As Long, ByVal mIndiceDocumentoAnterior As Long, ByVal mTipoDocumentoAnterior As Long, ByVal mFlujoTrabajo As Long, ByVal mTipoObjetoPropietario As dcTipoObjeto, ByVal mLineaFlujoTrabajo As clsLineaFlujoTrabajo)
        ' The base load runs first. Everything below reads members such as Empresa that the base
        ' class sets up.
        MyBase.Cargar(mIndice, mEmpresa, mIndiceCliente, mIndiceDocumentoAnterior, mTipoDocumentoAnterior, mFlujoTrabajo, mTipoObjetoPropietario, mLineaFlujoTrabajo)

        ' The Long parameters arrive untyped and are cast to the workflow and object enums here.
        ' They are kept in fields because later tab loads and saves read them, not the parameters.
        FlujoTrabajoP = CType(mFlujoTrabajo, flFlujoTrabajo)
        Me.mTipoDocumentoAnterior = CType(mTipoDocumentoAnterior, dcTipoObjeto)
        Me.mIndiceDocumentoAnterior = mIndiceDocumentoAnterior
        Me.mIndiceCliente = mIndiceCliente

        ' Maps the earlier document's type to this document's type. For example, a TicketAtencion
        ' gives ConclusionTicketAtencion, while an appointment, a call or a contract-alteration
        ' document all give AlterarContratoServicio.
        Select Case Me.mTipoDocumentoAnterior
            Case dcTipoObjeto.TicketAtencion
                mTipoObjeto = dcTipoObjeto.ConclusionTicketAtencion
            Case dcTipoObjeto.CitaDocumento, _
             dcTipoObjeto.LlamadaRegistro, _
             dcTipoObjeto.AlterarContratoDocumento
                mTipoObjeto = dcTipoObjeto.AlterarContratoServicio
        End Select

        ' Index 0 runs the one-time toolbar and tab setup. It must run after mTipoObjeto is known,
        ' because that setup chooses the logo from it.
        PrepararBoton(0)

        TerminarCarga(False)

        ' Builds the side header panel before it is filled. The two calls below then look up a
        ' child control of that panel by name.
        Call AppGlobals.BuildSidebarPanel(ObtenerPanelCabecera(), 3)

        ' Loads the client data into clienteCliente. FillClientPanel then shows it in the header
        ' control found by name.
        Call AppGlobals.Variables.MostrarDatosCliente(AppGlobals.Connection, clienteCliente, Me.mIndiceCliente, False, Empresa, 0)
        Call AppGlobals.FillClientPanel(ObtenerPanelCabecera().Controls.Item(StringDecoder.GetString(-943674371)), clienteCliente)
    End Sub

    Protected Overrides Sub FichaClick(ByVal mBoton As String, ByVal IndiceContenido As Long, ByRef Cancelar As Boolean)
        ' Cargando stays true while the tab is prepared and loaded, and is cleared before the base
        ' handler runs.
        Cargando = True
        PrepararBoton(IndiceContenido)
        CargarBotonDatosGeneralesFolio(IndiceContenido)

        Select Case IndiceContenido
            Case 1
                ' Tab 1 is the only tab with content. Here the folio save button is re-evaluated
                ' and focus goes to the notes box, but only if the form is active.
                MostrarGuardarBotonFolio()
                If Activado Then
                    Call AppGlobals.Functions.DarFoco(NotesTextBox, False)
                End If
        End Select

        Cargando = False

        MyBase.FichaClick(mBoton, IndiceContenido, Cancelar)

    End Sub

    ''' <summary>
    ''' Muestra o esconde el boton de guardar de acuerdo a si los datos generales están
    ''' completos o no
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub MostrarGuardarBotonFolio()
        ' Shown only while saving is allowed and Indice is 0. GuardarDatosGeneralesFolio sets
        ' Indice to the saved record's id, so once the document is stored the folio save stays
        ' hidden. For example, Indice = 57 hides it even when GuardarVisible is true.
        FolioControl.MostrarGuardar(GuardarVisible And Indice = 0)
    End Sub

    ''' <summary>
    ''' Prepara el boton general del documento de partida
    ''' </summary>
    ''' <param name="IndiceContenido"></param>
    ''' <remarks></remarks>
    Private Sub PrepararBoton(ByVal IndiceContenido As Long)

        ' Index 0 builds the toolbar and registers the tab. Any other index is only marked as
        ' prepared, once.
        If IndiceContenido = 0 Then
            Call BotonGeneral()


            ' The buttons are added only when the first one is missing from the strip, so repeated
            ' calls with index 0 do not add them twice.
            If Not MainToolStrip.Items.ContainsKey(StringDecoder.GetString(-943663910)) Then
                Call AppGlobals.AddToolStripSeparator(MainToolStrip, StringDecoder.GetString(-943671815), String.Empty)
                ' Adds the client-file button, which BotonClick routes to ExpedienteCliente.
                Call AppGlobals.AddToolStripButton(String.Empty, MainToolStrip, _
                                StringDecoder.GetString(-943663910), _
                                14, _
                                StringDecoder.GetString(-943663214), _
                                String.Empty, 0, AddressOf BarraBotonClick, String.Empty, 1)
                Call AppGlobals.AddToolStripSeparator(MainToolStrip, StringDecoder.GetString(-943663200), String.Empty)

                ' The next three buttons open the related ticket, appointment or call. They are
                ' added hidden, and CargarBotonDatosGeneralesFolio shows the one that matches the
                ' earlier document type.
                Call AppGlobals.AddToolStripButton(Nombre, MainToolStrip, _
                                StringDecoder.GetString(-943663224), 2, _
                                StringDecoder.GetString(-943671854), _
                                String.Empty, 0, _
                                AddressOf BarraBotonClick, String.Empty, 1)


                Call AppGlobals.AddToolStripButton(Nombre, MainToolStrip, _
                                StringDecoder.GetString(-943663262), 3, _
                                StringDecoder.GetString(-943671854), _
                                String.Empty, 0, _
                                AddressOf BarraBotonClick, String.Empty, 1)

                Call AppGlobals.AddToolStripButton(Nombre, MainToolStrip, _
                                StringDecoder.GetString(-943583221), 5, _
                                StringDecoder.GetString(-943671854), _
                                String.Empty, 0, _
                                AddressOf BarraBotonClick, String.Empty, 1)

                ' This button is added only if the user holds at least one of two permissions for
                ' the company. MostrarGuardar and CargarBotonDatosGeneralesFolio later toggle its
                ' visibility.
                If LicenseManager.HasPermission(StringDecoder.GetString(-943642361), Empresa) Or _
                    LicenseManager.HasPermission(StringDecoder.GetString(-943583201), Empresa) Then
                    Call AppGlobals.AddToolStripButton(Nombre, MainToolStrip, _
                                    StringDecoder.GetString(-943711011), _
                                    4, _
                                    StringDecoder.GetString(-943661118), _
                                    String.Empty, 0, _
                                    AddressOf BarraBotonClick, String.Empty, 1)
                End If

                ' All three related-document buttons start hidden. Only the match for the earlier
                ' document type is revealed when tab 1 loads.
                Call AppGlobals.Functions.BotonVisible(MainToolStrip, StringDecoder.GetString(-943663224), False, True)
                Call AppGlobals.Functions.BotonVisible(MainToolStrip, StringDecoder.GetString(-943663262), False, True)
                Call AppGlobals.Functions.BotonVisible(MainToolStrip, StringDecoder.GetString(-943583221), False, True)

            End If


            ' The tab for the general data is registered only when no tab exists yet. It is
            ' registered together with its configuration menu entry as index 1.
            If ObtenerFichas().TotalBotones = 0 Then
                Dim mFichas As objFichas.Fichas = ObtenerFichas()
                Call AppGlobals.AddToolStripButtonFor(Nombre, mFichas, _
                        StringDecoder.GetString(-943674868), _
                        1, StringDecoder.GetString(-943674868), _
                        String.Empty, 1, Nothing, Nothing, 1)
                EstablecerFichas(mFichas)
                Call AgregarMenuConfig(StringDecoder.GetString(-943674868), 1)
            End If

            ' Clears the action marker and hides saving. Saving is shown again only once a new
            ' document's tab loads or Modificar is called.
            Me.accBoton.Tag = String.Empty
            Call MostrarGuardar(False)

            ' The logo follows the object type chosen in Cargar. If mTipoObjeto is neither type,
            ' no logo is set.
            Select Case mTipoObjeto
                Case dcTipoObjeto.AlterarContratoServicio
                    LogoTipoObjeto(dcTipoObjeto.AlterarContratoServicio, 2)
                Case dcTipoObjeto.ConclusionTicketAtencion
                    LogoTipoObjeto(dcTipoObjeto.ConclusionTicketAtencion, 2)
            End Select


            Call AppGlobals.AddToolStripButton(String.Empty, MainToolStrip, StringDecoder.GetString(-943711057), 17, StringDecoder.GetString(-943711057), String.Empty, 0, AddressOf BarraBotonClick, String.Empty, 1)
            Call AppGlobals.BuildToolbar(MainToolStrip, True, False, False, False, False, True, False, False, New EventHandler(AddressOf BarraBotonClick), False, False)
            Call OcultarConfig()

            ' The field starts as required. Tab 1 relaxes it to 0 when the earlier document is a
            ' ticket, an appointment or a call, so it stays required only for a
            ' contract-alteration document or an unmapped type.
            CType(Campos.Item(StringDecoder.GetString(-943582783)), celCampo).Mensaje.Requerido = 1

        Else
            ' Other tabs are prepared only once. The flag is set right after the check, so later
            ' calls return at once.
            If ObtenerFichas().BotonPreparado(IndiceContenido) Then Exit Sub
            ObtenerFichas().BotonPreparado(IndiceContenido) = True
        End If

    End Sub


    ''' <summary>
    ''' Carga la inforacion del boton seleccionado
    ''' </summary>
    ''' <param name="IndiceContenido">indice del boton seleccionado</param>
    ''' <remarks></remarks>
    Private Sub CargarBotonDatosGeneralesFolio(ByVal IndiceContenido As Long)
        ' Each tab loads once. Cancelar clears this flag to force a reload.
        If ObtenerFichas().BotonCargado(IndiceContenido) Then Exit Sub

        ' New documents have no record yet, so fields come from the workflow step. Only tab 1 is
        ' handled, and the method returns before the shared flag updates at its end.
        If Nuevo Then
            Select Case IndiceContenido
                Case 1 'Datos generales
                    ' The flags are set here because this branch exits early. Starting with "not
                    ' modifying" means Guardar refuses to save until a change marks the tab as
                    ' modifying.
                    ObtenerFichas().BotonModificando(1) = False
                    ObtenerFichas().BotonCargado(1) = True

                    ' A Tag of 0 means no action is chosen yet. ValidarCampos uses that value to
                    ' force a selection.
                    ActionButton.Tag = 0
                    ActionButton.Text = String.Empty

                    ' The folio must be started with the object type before CargarNuevo, because
                    ' the folio series depends on the type.
                    FolioControl.Iniciar(AppGlobals.Connection, My.Application.Info, Empresa, mTipoObjeto)

                    mEstadoDocumento = dcEstadoDocumento.Iniciando
                    mTipoObjetoDocumentoEnlace = dcTipoObjeto.SinDefinir
                    Call FolioControl.CargarNuevo(True, String.Empty, String.Empty)

                    ' Advances the workflow line to this document. A ticket conclusion passes only
                    ' the type. A service passes phase Inicio and stage Servicio, using
                    ' FlujoTrabajoP unless it is SinDefinir, in which case the line's own workflow
                    ' is used.
                    Select Case mTipoObjeto
                        Case dcTipoObjeto.ConclusionTicketAtencion
                            LineaFlujoTrabajo.AvanzarDocumento(dcTipoObjeto.ConclusionTicketAtencion)
                        Case dcTipoObjeto.AlterarContratoServicio
                            If FlujoTrabajoP = flFlujoTrabajo.SinDefinir Then
                                LineaFlujoTrabajo.AvanzarDocumento(LineaFlujoTrabajo.FlujoTrabajo, flFase.Inicio, flEtapa.Servicio, dcTipoObjeto.AlterarContratoServicio)
                            Else
                                LineaFlujoTrabajo.AvanzarDocumento(FlujoTrabajoP, flFase.Inicio, flEtapa.Servicio, dcTipoObjeto.AlterarContratoServicio)
                            End If
                    End Select

                    ' The additional address is taken from the earlier document, so the new record
                    ' inherits it.
                    mIndiceDireccionAdicional = AppGlobals.Variables.MostrarIndiceDireccionAdicional(AppGlobals.Connection, mTipoDocumentoAnterior, mIndiceDocumentoAnterior)

                    ' True builds the combo panels from the current workflow step, because no
                    ' saved lines exist yet.
                    CargarDatosPantalla(True)
                    MostrarGuardar(True)
                    ' A new document has no saved date, so the date panel is hidden. It is shown
                    ' again only when a saved record is loaded.
                    Me.DatePanel.Hide()

                    'Titulo 
                    Me.Text = AppGlobals.Variables.MostrarTipoObjeto(mTipoObjeto)

                    ' Repeats the type mapping and reveals the matching related-document button. A
                    ' ticket shows the ticket button, an appointment the appointment button and a
                    ' call the call button, and each relaxes the required field. A
                    ' contract-alteration document shows no button and keeps the field required.
                    Select Case mTipoDocumentoAnterior
                        Case dcTipoObjeto.TicketAtencion
                            mTipoObjeto = dcTipoObjeto.ConclusionTicketAtencion
                            Call AppGlobals.Functions.BotonVisible(MainToolStrip, StringDecoder.GetString(-943663224), True, True)
                            CType(Campos.Item(StringDecoder.GetString(-943582783)), celCampo).Mensaje.Requerido = 0
                        Case dcTipoObjeto.CitaDocumento
                            mTipoObjeto = dcTipoObjeto.AlterarContratoServicio
                            Call AppGlobals.Functions.BotonVisible(MainToolStrip, StringDecoder.GetString(-943663262), True, True)
                            CType(Campos.Item(StringDecoder.GetString(-943582783)), celCampo).Mensaje.Requerido = 0
                        Case dcTipoObjeto.LlamadaRegistro
                            mTipoObjeto = dcTipoObjeto.AlterarContratoServicio
                            Call AppGlobals.Functions.BotonVisible(MainToolStrip, StringDecoder.GetString(-943583221), True, True)
                            CType(Campos.Item(StringDecoder.GetString(-943582783)), celCampo).Mensaje.Requerido = 0
                        Case dcTipoObjeto.AlterarContratoDocumento
                            mTipoObjeto = dcTipoObjeto.AlterarContratoServicio
                    End Select

            End Select
            ' The flags were already set at the start of this branch, so the shared updates below
            ' are skipped.
            Exit Sub
        End If

        Select Case IndiceContenido
            Case 1
                ' Reads the saved header by appending Indice to a fixed query text.
                Dim Rs As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943583175) & Indice, True)
                Try
                    ' Copies the stored values into the window fields registered in Campos.
                    AppGlobals.Connection.CargarCamposVentana(Me, Campos, Rs, StringDecoder.GetString(-943583140), False)

                    ' The saved header is expected to exist. Its first row supplies every value
                    ' below.
                    With Rs.Rows(0)
                        mTipoDocumentoAnterior = CType(.Item(StringDecoder.GetString(-943703114)), dcTipoObjeto)
                        mIndiceDocumentoAnterior = CLng(.Item(StringDecoder.GetString(-943665061)))
                        mIndiceDireccionAdicional = CLng(.Item(StringDecoder.GetString(-943700982)))

                        ' The type is re-derived from the stored earlier type rather than from
                        ' Cargar's arguments, so a saved document shows the same button and
                        ' required-field rule it had when it was created.
                        Select Case mTipoDocumentoAnterior
                            Case dcTipoObjeto.TicketAtencion
                                mTipoObjeto = dcTipoObjeto.ConclusionTicketAtencion
                                Call AppGlobals.Functions.BotonVisible(MainToolStrip, StringDecoder.GetString(-943663224), True, True)
                                CType(Campos.Item(StringDecoder.GetString(-943582783)), celCampo).Mensaje.Requerido = 0
                            Case dcTipoObjeto.CitaDocumento
                                mTipoObjeto = dcTipoObjeto.AlterarContratoServicio
                                Call AppGlobals.Functions.BotonVisible(MainToolStrip, StringDecoder.GetString(-943663262), True, True)
                                CType(Campos.Item(StringDecoder.GetString(-943582783)), celCampo).Mensaje.Requerido = 0
                            Case dcTipoObjeto.LlamadaRegistro
                                mTipoObjeto = dcTipoObjeto.AlterarContratoServicio
                                Call AppGlobals.Functions.BotonVisible(MainToolStrip, StringDecoder.GetString(-943583221), True, True)
                                CType(Campos.Item(StringDecoder.GetString(-943582783)), celCampo).Mensaje.Requerido = 0
                            Case dcTipoObjeto.AlterarContratoDocumento
                                mTipoObjeto = dcTipoObjeto.AlterarContratoServicio
                        End Select


                        ' The folio is restarted with the re-derived type before its index, series
                        ' and number are restored from the row.
                        FolioControl.Iniciar(AppGlobals.Connection, My.Application.Info, Empresa, mTipoObjeto)
                        FolioControl.IndiceFolio = CLng(.Item(StringDecoder.GetString(-943703066)))
                        FolioControl.Serie = CStr(.Item(StringDecoder.GetString(-943715989)))
                        FolioControl.Folio = CLng(.Item(StringDecoder.GetString(-943715995)))
                        DatePanel.Show()
                        ' Shows the stored date and time together with the stored user name.
                        DatePanel.SetValue(CDate(.Item(StringDecoder.GetString(-943714845))), tvTipoCampo.FechaHora, CStr(.Item(StringDecoder.GetString(-943715327))))
                        mIndiceCliente = CLng(.Item(StringDecoder.GetString(-943716875)))
                        mEstadoDocumento = CType(.Item(StringDecoder.GetString(-943716328)), dcEstadoDocumento)
                        ' Date.MinValue is passed with the stored state.
                        FolioControl.EstadoDocumento(mEstadoDocumento, Date.MinValue)

                        'Datos del botón
                        ActionButton.Tag = CLng(.Item(StringDecoder.GetString(-943685348)))
                        ' The stored action index goes back into the Tag, and its display name is
                        ' fetched by that index.
                        ActionButton.Text = AppGlobals.Variables.MostrarActividadNombre(AppGlobals.Connection, CLng(.Item(StringDecoder.GetString(-943685348))))

                        ' Inhabilitar el boton de cambiar documento de partida
                        Call AppGlobals.Functions.BotonVisible(MainToolStrip, StringDecoder.GetString(-943684645), False, True)
                        ' Hides two buttons by name once the document has been saved.
                        Call AppGlobals.Functions.BotonVisible(MainToolStrip, StringDecoder.GetString(-943682002), False, True)

                        'Carga linea de flujo de trabajo

                        If Not LineaFlujoTrabajo Is Nothing Then
                            ' Any line from Cargar is disposed first, because the saved record
                            ' names its own workflow line.
                            Call LineaFlujoTrabajo.Dispose()
                            LineaFlujoTrabajo = Nothing
                        End If

                        ' Rebuilds the line from a column of the record, this document's Indice
                        ' and its type, so later saves and buttons act on the stored line.
                        LineaFlujoTrabajo = New clsLineaFlujoTrabajo(CLng(.Item(StringDecoder.GetString(-943700953))), Indice, mTipoObjeto, AppGlobals.Connection)
                        Dim PuedeCancelar As Boolean = False

                        ' A ticket conclusion can never be cancelled. A service can be cancelled
                        ' only with a permission, and not at all when the query on the earlier
                        ' document returns rows; in that case the button is also hidden.
                        If mTipoObjeto = dcTipoObjeto.ConclusionTicketAtencion Then
                            Call AppGlobals.Functions.BotonVisible(MainToolStrip, StringDecoder.GetString(-943711011), False, False)
                            PuedeCancelar = False
                        ElseIf mTipoObjeto = dcTipoObjeto.AlterarContratoServicio Then
                            PuedeCancelar = LicenseManager.HasPermission(StringDecoder.GetString(-943583127), Empresa)
                            Dim rsInsumos As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943593944) & mIndiceDocumentoAnterior & _
                                                                    StringDecoder.GetString(-943593817) & CInt(mTipoDocumentoAnterior) & _
                                                                    StringDecoder.GetString(-943593783) & 1, True)
                            Try
                                If rsInsumos.Rows.Count > 0 Then
                                    Call AppGlobals.Functions.BotonVisible(MainToolStrip, StringDecoder.GetString(-943711011), False, False)
                                    PuedeCancelar = False
                                End If
                            Finally
                                If rsInsumos IsNot Nothing Then
                                    rsInsumos.Dispose()
                                End If
                            End Try
                        End If

                        If PuedeCancelar Then
                            Call MostrarCancelar(MainToolStrip)
                        End If

                        ' Updates the folio's step display from the rebuilt line.
                        Call FolioControl.EstadoPaso(LineaFlujoTrabajo)
                    End With
                Finally
                    If Not Rs Is Nothing Then
                        Rs.Dispose()
                    End If
                End Try

                ' The title comes from the re-derived type, not from the one given in Cargar.
                Me.Text = AppGlobals.Variables.MostrarTipoObjeto(mTipoObjeto)

                ' False builds the combo panels from this document's saved lines.
                ' CargarDatosPantalla does nothing if panels already exist.
                CargarDatosPantalla(False)
                mTipoObjetoDocumentoEnlace = dcTipoObjeto.SinDefinir
                Call AppGlobals.ShowNotesForType(Me, mTipoObjeto, Indice)
        End Select

        ObtenerFichas().BotonModificando(IndiceContenido) = False
        ObtenerFichas().BotonCargado(IndiceContenido) = True
    End Sub

    ''' <summary>
    ''' Carga la informacion de datos generales de folio en pantalla
    ''' </summary>
    ''' <param name="mValorCampos">Indica si los valores se consultan del paso del flujo de trabajo o del documento guardado</param>
    ''' <remarks></remarks>
    Private Sub CargarDatosPantalla(ByVal mValorCampos As Boolean)
        ' Panels are built only while LinesPanel is empty. Reloading a tab keeps the combos and
        ' their current selections, and BorrarPrincipal is what empties the panel.
        If LinesPanel.Controls.Count > 0 Then Exit Sub

        ' True reads the option rows of the current workflow step. False reads this document's
        ' stored lines, filtered by Indice and type.
        If mValorCampos Then
            Dim Rs As DataTable = AppGlobals.Connection.Consultar( _
                    StringDecoder.GetString(-943583095) _
                    & LineaFlujoTrabajo.IndicePasoFlujoTrabajo _
                    & StringDecoder.GetString(-943583051), True)
            Try
                ' Each row becomes one panel, in the order the query returns the rows.
                For Each r As DataRow In Rs.Rows
                    AgregarPanelMemo(r)
                Next
            Finally
                If Not Rs Is Nothing Then
                    Rs.Dispose()
                End If
            End Try
        Else
            Dim Rs As DataTable = AppGlobals.Connection.Consultar( _
                    StringDecoder.GetString(-943583018) _
                    & Indice _
                    & StringDecoder.GetString(-943612427) _
                    & CInt(mTipoObjeto), True)

            Try
                For Each r As DataRow In Rs.Rows
                    AgregarPanelMemo(r)
                Next
            Finally
                If Not Rs Is Nothing Then
                    Rs.Dispose()
                End If
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Builds one line panel: a caption label and a drop-down list. The list carries a fixed name
    ''' so ValidarCampos and GuardarDatosGeneralesFolio can find it with Controls.Find.
    ''' </summary>
    Private Sub AgregarPanelMemo(ByVal Fila As DataRow)
        Dim L As Integer

        Dim pnlMemo As New Panel
        Dim lblMemo As New Label
        Dim cmbMemo As New ComboBox

        With lblMemo
            .Text = CStr(Fila.Item(StringDecoder.GetString(-943717029)))
            .Location = New Point(3, 4)
            ' Creates a regular-style copy of the label's font.
            .Font = New Font(lblMemo.Font, FontStyle.Regular)
            .AutoSize = True
            .TabIndex = 0
        End With

        With cmbMemo
            .Size = New Size(281, 21)
            .Location = New Point(3, 20)
            .TabIndex = 0
            ' DropDownList allows only listed values. A missing choice therefore shows as a
            ' Nothing SelectedItem, which ValidarCampos rejects.
            .DropDownStyle = ComboBoxStyle.DropDownList
            .Name = StringDecoder.GetString(-943582243)
        End With

        With pnlMemo
            .Dock = DockStyle.Top
            .Height = 48

            ' The panel's tab order comes from the row. Tag keeps the row's index, which
            ' GuardarDatosGeneralesFolio writes into each saved line.
            .TabIndex = CInt(Fila.Item(StringDecoder.GetString(-943716409)))
            .Tag = CLng(Fila.Item(StringDecoder.GetString(-943717056)))
        End With

        pnlMemo.Controls.Add(lblMemo)
        pnlMemo.Controls.Add(cmbMemo)

        LinesPanel.Controls.Add(pnlMemo)

        ' With Dock Top, a control brought to the front is docked last, so each new panel sits
        ' below the ones added before it. Panels therefore read top-down in query order.
        pnlMemo.BringToFront()

        With cmbMemo
            .BeginUpdate()

            ' Options 1 to 10 are fixed columns in the row. An option is listed only when its flag
            ' column, named by prefix plus formatted number, equals 1. Each item's Indice is L, so
            ' the saved value is the option number and not the list position.
            For L = 1 To 10
                If CByte(Fila.Item(StringDecoder.GetString(-943582227) & Format(L, StringDecoder.GetString(-943684253)))) = 1 Then
                    .Items.Add(New celValores(L, CStr(Fila.Item(StringDecoder.GetString(-943629538) & Format(L, StringDecoder.GetString(-943684253)))), String.Empty, String.Empty, String.Empty, String.Empty, String.Empty, String.Empty))
                    Try
                        ' Compares against the stored choice. Any conversion error, such as a
                        ' missing value, is swallowed and the combo is left without a selection.
                        If L = CInt(Fila.Item(StringDecoder.GetString(-943706937))) Then
                            ' The item for option L was just added, so it is the last one in the
                            ' list, whichever lower-numbered options were skipped.
                            .SelectedIndex = .Items.Count - 1
                        End If
                    Catch
                    End Try
                End If
            Next
            ' EndUpdate pairs with BeginUpdate above, so the list redraws once after all items are
            ' added.
            .EndUpdate()
        End With
    End Sub


    ''' <summary>
    ''' Guarda los datos de la ventana
    ''' </summary>
    ''' <returns>Indica si se guardó correctamente o no</returns>
    ''' <remarks></remarks>
    Protected Overrides Function Guardar() As Boolean
        ' A new document that was never modified is not saved. This method returns False even
        ' though there is nothing wrong with it.
        If Nuevo And Not ObtenerFichas().BotonModificando(1) Then Return False
        If Not ValidarCampos(1) Then Return False

        ' The wait state is switched on before the first command and switched off on both the
        ' failure path and the success path.
        Call Espera_Guardar(True)

        ' Runs a fixed command before writing. If the folio save fails it runs a second command,
        ' and if it succeeds a third. GuardarDatosGeneralesFolio repeats the first two when it
        ' retries a folio.
        AppGlobals.Connection.Ejecutar(StringDecoder.GetString(-943703920), False)
        If Not GuardarDatosGeneralesFolio(1) Then
            AppGlobals.Connection.Ejecutar(StringDecoder.GetString(-943712770), False)
            Call Espera_Guardar(False)
            Return False
        End If

        AppGlobals.Connection.Ejecutar(StringDecoder.GetString(-943708796), False)

        ' The linked document is saved only after this document's data has been written. It
        ' receives the current process index of the workflow line, and its form is then disposed.
        If mTipoObjetoDocumentoEnlace <> dcTipoObjeto.SinDefinir Then
            FrmTicketPlan.GuardarDocumento(LineaFlujoTrabajo.IndiceProcesoLineaFlujoTrabajo)
            FrmTicketPlan.Dispose()
        End If


        Call Guardado(Indice, Nuevo)
        Call Espera_Guardar(False)

        If Nuevo Then
            ' Only a new document updates the open-window entry, using the Indice assigned during
            ' the save.
            Call AppGlobals.MoveOpenEntry(IndiceOrigen, Me.Name, Empresa, Indice, 0)
        End If

        ' A new document closes its window after saving. An existing one stays open with
        ' modification cleared and saving hidden.
        If Nuevo Then
            Nuevo = False
            ObtenerFichas().BotonCargado(1) = False
            ObtenerFichas().BotonModificando(1) = False
            Me.Close()
        Else
            ObtenerFichas().BotonModificando(1) = False
            MostrarGuardar(False)
        End If

        ' Disposes trackers by name: first the one for this object type, then one shared by both
        ' types.
        Select Case mTipoObjeto

            Case dcTipoObjeto.AlterarContratoServicio
                AppGlobals.DisposeTrackersNamed(StringDecoder.GetString(-943708812))
            Case dcTipoObjeto.ConclusionTicketAtencion
                AppGlobals.DisposeTrackersNamed(StringDecoder.GetString(-943639994))
        End Select

        AppGlobals.DisposeTrackersNamed(StringDecoder.GetString(-943620165))
        Return MyBase.Guardar()
    End Function

    ''' <summary>
    ''' Validaciones en pantalla
    ''' </summary>
    ''' <param name="IndiceContenido">indice de boton seleccionado</param>
    ''' <returns>Indica que se cumplieron todas las validaciones</returns>
    ''' <remarks></remarks>
    Private Function ValidarCampos(ByVal IndiceContenido As Long) As Boolean
        ' A tab that is not being modified counts as valid, so an untouched saved document passes
        ' without checks.
        If Not ObtenerFichas().BotonModificando(IndiceContenido) Then Return True

        Select Case IndiceContenido
            Case 1
                ' On a field error the tab named by the result is selected, the message is shown,
                ' and focus moves to the failing control.
                Dim C As ValidacionCampo = AppGlobals.Connection.ValidarCamposVentana(Me, Campos, StringDecoder.GetString(-943583140), False)
                If Not C.Valido Then
                    ObtenerFichas().BotonSeleccionado(False, False) = C.IndiceContenido
                    MsgBox(AppGlobals.Variables.MostrarSistema(StringDecoder.GetString(-943667312), C.MensajeError), MsgBoxStyle.Information, StringDecoder.GetString(-943712925))
                    Call AppGlobals.Functions.DarFoco(C.Objeto, True)
                    Return False
                End If

                ' An action is required. If none is set, the selection is opened through
                ' CargarBoton, whose callback may fill the Tag. The check is then repeated, and
                ' still 0 means the save stops.
                If CLng(ActionButton.Tag) = 0 Then
                    CargarBoton(ActionButton.Name)

                    If CLng(ActionButton.Tag) = 0 Then
                        MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Nombre, StringDecoder.GetString(-943681577), 1, String.Empty), MsgBoxStyle.Information, StringDecoder.GetString(-943712925))
                        ObtenerFichas().BotonSeleccionado(False, False) = 1
                        Return False
                    End If
                End If

                'Valida que el usuario haya seleccionado todos los comboboxes
                If Nuevo Then
                    ' Only new documents check the lines. Every panel must have a selected option,
                    ' and the first panel without one stops the save.
                    For Each ctl As Control In LinesPanel.Controls
                        If CType(ctl.Controls.Find(StringDecoder.GetString(-943582243), True)(0), ComboBox).SelectedItem Is Nothing Then
                            MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Nombre, StringDecoder.GetString(-943681577), 3, String.Empty), MsgBoxStyle.Information, StringDecoder.GetString(-943712925))
                            Return False
                        End If
                    Next
                End If

                ' A linked document must open successfully and report itself saved. If either
                ' check fails, its form is disposed and validation fails.
                If mTipoObjetoDocumentoEnlace <> dcTipoObjeto.SinDefinir Then
                    If Not MostrarDocumentoRelacionado(True, mTipoObjetoDocumentoEnlace) Then
                        FrmTicketPlan.Dispose()
                        Return False
                    End If

                    If Not FrmTicketPlan.DocumentoEnlaceGuardado Then
                        FrmTicketPlan.Dispose()
                        Return False
                    End If

                End If

                Dim Req As String = String.Empty
                ' Required process fields are checked only for a known client and when the earlier
                ' document is not a contract alteration.
                If mIndiceCliente > 0 And mTipoDocumentoAnterior <> dcTipoObjeto.AlterarContratoDocumento Then

                    If Not LineaFlujoTrabajo Is Nothing Then
                        ' Asks for the missing required fields for this step and client. An empty
                        ' result ends the loop. Otherwise a dialog lists them. Retrying repeats
                        ' the check, and closing without a retry fails validation.
                        Do
                            Req = AppGlobals.Connection.ValidarCamposRequeridosProceso(Empresa, dcTipoObjeto.ProcesoSolucion, LineaFlujoTrabajo.IndicePasoFlujoTrabajo, mIndiceCliente, mIndiceDireccionAdicional)
                            If Req.Length > 0 Then
                                Using frm As New frm_clCampoFaltante
                                    With frm
                                        Call .Cargar(Req, mIndiceCliente, Empresa, True)
                                        Call AppGlobals.Functions.CentrarForma(Me, frm)
                                        .ShowInTaskbar = False
                                        .Show(Me)

                                        GeneralHabilitado(False)
                                        ' Waits for the dialog by polling with DoEvents and a
                                        ' sleep while this form is disabled, so the window keeps
                                        ' painting during the wait.
                                        While .Abierto
                                            Application.DoEvents()
                                            Call System.Threading.Thread.Sleep(AppGlobals.PollIntervalMs)
                                        End While
                                        GeneralHabilitado(True)

                                        If .Reintentar Then
                                            Continue Do
                                        End If
                                    End With
                                End Using
                                Return False
                            End If
                            Exit Do
                        Loop
                    End If
                End If

        End Select

        Return True
    End Function

    ''' <summary>
    ''' Guarda los datos generales de folio
    ''' </summary>
    ''' <param name="IndiceContenido">indice de botón seleccionado</param>
    ''' <returns>True si ha guardado la informacion, false en cualquier otro caso</returns>
    ''' <remarks></remarks>
    Private Function GuardarDatosGeneralesFolio(ByVal IndiceContenido As Long) As Boolean
        ' A tab that is not being modified counts as saved, so Guardar continues.
        If Not ObtenerFichas().BotonModificando(IndiceContenido) Then Return True

        Dim r As DataRow
        Dim RsProceso As clsLineaFlujoTrabajo
        Dim HoraTicket As DateTime


        Select Case IndiceContenido
            Case 1
                'Si es nuevo, Asigna nuevo folio
                If Nuevo Then
                    ' Keeps requesting an automatic folio until its code is registered. After a
                    ' failed registration, the failure command and the start command run again
                    ' before the next try. If no folio can be produced, the method returns False.
                    Do
                        If FolioControl.MostrarFolioAutomatico(True, String.Empty, String.Empty) Then
                            If AppGlobals.Connection.GuardarCodigoEntidad(mTipoObjeto, Empresa, FolioControl.Serie, FolioControl.Folio) Then
                                Exit Do
                            End If
                            AppGlobals.Connection.Ejecutar(StringDecoder.GetString(-943712770), False)
                            AppGlobals.Connection.Ejecutar(StringDecoder.GetString(-943703920), False)
                        Else
                            Return False
                        End If
                    Loop
                End If

                'Encabezado 
                Using Rs As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943583175) & Indice, StringDecoder.GetString(-943681577), True, True)
                    ' New documents add a row with default values and then fill every key column
                    ' from this form. Existing documents edit the first row of the query.
                    If Nuevo Then
                        r = Rs.NewRow
                        Rs.Rows.Add(r)

                        AppGlobals.Connection.ValoresPredeterminados(Rs, r)
                        r.Item(StringDecoder.GetString(-943717296)) = Empresa
                        r.Item(StringDecoder.GetString(-943716875)) = mIndiceCliente
                        r.Item(StringDecoder.GetString(-943700982)) = mIndiceDireccionAdicional
                        r.Item(StringDecoder.GetString(-943717850)) = mTipoObjeto
                        r.Item(StringDecoder.GetString(-943715989)) = FolioControl.Serie
                        r.Item(StringDecoder.GetString(-943715995)) = FolioControl.Folio
                        r.Item(StringDecoder.GetString(-943714849)) = dcTipoObjeto.Mensaje
                        r.Item(StringDecoder.GetString(-943656578)) = LicenseManager.CurrentUser.ID
                        r.Item(StringDecoder.GetString(-943715327)) = LicenseManager.CurrentUser.Nombre
                        r.Item(StringDecoder.GetString(-943685348)) = CLng(ActionButton.Tag)
                        ' New conclusions are stored already authorised.
                        r.Item(StringDecoder.GetString(-943716328)) = dcEstadoDocumento.Autorizado
                        r.Item(StringDecoder.GetString(-943665061)) = mIndiceDocumentoAnterior
                        r.Item(StringDecoder.GetString(-943703114)) = mTipoDocumentoAnterior
                        r.Item(StringDecoder.GetString(-943703066)) = FolioControl.IndiceFolio
                    Else
                        r = Rs.Rows(0)
                    End If

                    Call AppGlobals.Connection.GuardarCamposVentana(Me, Campos, Rs, StringDecoder.GetString(-943583140), False)

                    Call AppGlobals.Connection.Guardar(StringDecoder.GetString(-943681577), True)

                    ' Indice is read back from the row after Guardar, so a new record gets its id
                    ' here. The lines, model document and earlier-document updates below all use
                    ' it.
                    Indice = CLng(r.Item(StringDecoder.GetString(-943717056)))
                End Using

                ' A service also updates the earlier contract-alteration model document, which is
                ' found through the previous model-document process of the workflow line.
                If mTipoObjeto = dcTipoObjeto.AlterarContratoServicio Then

                    ' One server time stamp is read and reused for the time, date and text
                    ' columns, so the three values agree.
                    Dim HoraServidor As DateTime = AppGlobals.Connection.HoraServidor()
                    RsProceso = New clsLineaFlujoTrabajo(LineaFlujoTrabajo.IndiceProcesoDocumentoModeloAnterior, AppGlobals.Connection)
                    If RsProceso.BuscarTipoDocumentoModeloAnterior(dcTipoObjeto.AlterarContratoDocumento, False) Then

                        Dim rsDocumentoAnterior As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943616141) & RsProceso.IndiceDocumentoModelo, _
                                                                             StringDecoder.GetString(-943681577), True, True)
                        Try
                            ' The model document is expected to exist. Its first row receives the
                            ' action and the time.
                            r = rsDocumentoAnterior.Rows(0)
                            r.Item(StringDecoder.GetString(-943652484)) = CLng(ActionButton.Tag)
                            r.Item(StringDecoder.GetString(-943715301)) = HoraServidor
                            r.Item(StringDecoder.GetString(-943706937)) = HoraServidor.Date
                            r.Item(StringDecoder.GetString(-943716328)) = AppGlobals.FormatDateText(HoraServidor)

                            ' Only when the earlier document is itself a contract alteration is an
                            ' extra column set to 1 and its conclusion reminder removed from the
                            ' agenda.
                            Select Case mTipoDocumentoAnterior
                                Case dcTipoObjeto.AlterarContratoDocumento
                                    r.Item(StringDecoder.GetString(-943704759)) = 1
                                    AppGlobals.Connection.BorrarAgenda(RsProceso.IndiceDocumentoModelo, dcTipoObjeto.RecordatorioConclusion)
                            End Select

                            AppGlobals.Connection.Guardar(StringDecoder.GetString(-943681577), True)
                        Finally
                            If Not rsDocumentoAnterior Is Nothing Then
                                rsDocumentoAnterior.Dispose()
                            End If
                        End Try
                    End If
                    ' RsProceso is disposed whether or not a model document was found.
                    Call RsProceso.Dispose()

                    ' Client rotation is logged as a concluded contract for a contract-alteration
                    ' origin, and as a concluded service otherwise.
                    If mTipoDocumentoAnterior = dcTipoObjeto.AlterarContratoDocumento Then
                        Call ClientRotationService.AsignarRotacionCliente(Empresa, LineaFlujoTrabajo.FlujoTrabajo, grRotacionCliente.ContratoConcluido, mIndiceCliente, 0, AppGlobals.Variables.MostrarNombreFlujoTrabajo(AppGlobals.Connection, Empresa, LineaFlujoTrabajo.FlujoTrabajo), AppGlobals.Connection)
                    Else
                        Call ClientRotationService.AsignarRotacionCliente(Empresa, LineaFlujoTrabajo.FlujoTrabajo, grRotacionCliente.ServicioConcluido, mIndiceCliente, 0, AppGlobals.Variables.MostrarNombreFlujoTrabajo(AppGlobals.Connection, Empresa, LineaFlujoTrabajo.FlujoTrabajo), AppGlobals.Connection)
                    End If

                End If


                ' Lines are written only for new documents: one row per panel. Each row stores the
                ' panel's Tag and the option number (the celValores Indice) as text. For example,
                ' a panel whose combo shows option 3 stores "3".
                If Nuevo Then
                    'Datos del documento
                    Using Rs As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943582235), StringDecoder.GetString(-943681577), False, True)
                        For Each L As Control In LinesPanel.Controls
                            r = Rs.NewRow
                            Rs.Rows.Add(r)

                            AppGlobals.Connection.ValoresPredeterminados(Rs, r)
                            r.Item(StringDecoder.GetString(-943717296)) = Indice
                            r.Item(StringDecoder.GetString(-943717029)) = mTipoObjeto
                            r.Item(StringDecoder.GetString(-943717850)) = flEstadoPaso.EnProceso
                            r.Item(StringDecoder.GetString(-943717558)) = LicenseManager.CurrentUser.ID
                            r.Item(StringDecoder.GetString(-943652484)) = CLng(L.Tag)
                            r.Item(StringDecoder.GetString(-943715327)) = LicenseManager.CurrentUser.Nombre
                            r.Item(StringDecoder.GetString(-943706937)) = CStr(CType(CType(L.Controls.Find(StringDecoder.GetString(-943582243), True)(0), ComboBox).SelectedItem, celValores).Indice)
                        Next
                        AppGlobals.Connection.Guardar(StringDecoder.GetString(-943681577), True)
                    End Using
                    ' The model-document bookkeeping runs after the header and lines, because it
                    ' relies on the new Indice.
                    AgregarDocumentoModelo()

                    ' The earlier document is updated only when it is known, that is, when its
                    ' index is above zero.
                    If mIndiceDocumentoAnterior > 0 Then
                        Select Case mTipoObjeto

                            Case dcTipoObjeto.ConclusionTicketAtencion

                                ' A ticket conclusion marks the earlier ticket as concluded. It
                                ' links this document, copies the action, stamps the server time
                                ' and sets a flag.
                                HoraTicket = AppGlobals.Connection.HoraServidor()
                                Dim RsTicket As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943582693) & mIndiceDocumentoAnterior, _
                                         StringDecoder.GetString(-943681577), True, True)
                                Try
                                    r = RsTicket.Rows(0)

                                    Dim IndiceActividad As Long = CLng(r.Item(StringDecoder.GetString(-943699603)))

                                    r.Item(StringDecoder.GetString(-943699573)) = Indice
                                    r.Item(StringDecoder.GetString(-943687729)) = dcEstadoDocumento.Concluido
                                    r.Item(StringDecoder.GetString(-943693849)) = CLng(ActionButton.Tag)
                                    r.Item(StringDecoder.GetString(-943704795)) = HoraTicket
                                    r.Item(StringDecoder.GetString(-943693843)) = HoraTicket.Date
                                    r.Item(StringDecoder.GetString(-943694227)) = AppGlobals.FormatDateText(HoraTicket)
                                    r.Item(StringDecoder.GetString(-943665152)) = 1
                                    AppGlobals.Connection.Guardar(StringDecoder.GetString(-943681577), True)
                                    ' The ticket's subtype decides which provider event is
                                    ' created: planned or rescheduled visits create a complete
                                    ' event, and attended visits a cost event. Other subtypes
                                    ' create none.
                                    Dim TipoActividad As dcSubTipoObjeto = CType(r.Item(StringDecoder.GetString(-943706931)), dcSubTipoObjeto)
                                    Select Case TipoActividad
                                        Case dcSubTipoObjeto.VisitaServicioSigPlaneada, dcSubTipoObjeto.VisitaServicioSigReprogramada
                                            Call AppGlobals.Connection.CrearEventoProveedorServicio(mIndiceDocumentoAnterior, mTipoDocumentoAnterior, 0, srTipoProceso.Completo, acTipoActividad.SinDefinir, String.Empty)
                                        Case dcSubTipoObjeto.VisitaServicioSigAtendida
                                            Call AppGlobals.Connection.CrearEventoProveedorServicio(mIndiceDocumentoAnterior, mTipoDocumentoAnterior, 0, srTipoProceso.Costo, acTipoActividad.SinDefinir, String.Empty)
                                    End Select

                                Finally
                                    If Not RsTicket Is Nothing Then
                                        RsTicket.Dispose()
                                    End If
                                End Try

                                ' Runs a fixed command with the earlier document's index inserted.
                                AppGlobals.Connection.Ejecutar(StringDecoder.GetString(-943582612) _
                                & mIndiceDocumentoAnterior _
                                & StringDecoder.GetString(-943695351) _
                                , False)

                            Case dcTipoObjeto.AlterarContratoServicio
                                ' For a service, a fixed command is run with the value 3 and the
                                ' earlier document's index inserted.
                                AppGlobals.Connection.Ejecutar(StringDecoder.GetString(-943590437) & 3 & StringDecoder.GetString(-943703865) & mIndiceDocumentoAnterior & StringDecoder.GetString(-943703518), False)
                        End Select
                    End If
                End If

        End Select

        Return True
    End Function

    Protected Overrides Sub Modificar(ByVal IndiceContenido As Long)
        ' Only new documents can be edited. The tab is selected and saving is enabled.
        If Not Nuevo Then Exit Sub

        ObtenerFichas().BotonSeleccionado(False, False) = IndiceContenido
        MostrarGuardar(True)

    End Sub

    ''' <summary>
    ''' Cancela guardar cambios en los campos donde se puede dar 
    ''' click derecho, cancelando cualquier modificación que se ha 
    ''' hecho sin guardar los cambios
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub Cancelar()
        ' Clearing the loaded flag forces CargarBotonDatosGeneralesFolio to reload. For a new
        ' document the existing panels and their selections are kept, because CargarDatosPantalla
        ' returns when panels are present.
        If ObtenerFichas().BotonModificando(1) Then
            ObtenerFichas().BotonCargado(1) = False

            CargarBotonDatosGeneralesFolio(1)
        End If

        MostrarGuardar(False)
    End Sub

    Protected Overrides Sub TituloVentana()
        ' Keeps the title up to and including the first separator, then appends the series and
        ' folio, a second separator and the client name. For example, if the separator starts at
        ' position 6, the first 5 characters are kept.
        Me.Text = Me.Text.Substring(0, InStr(Me.Text, StringDecoder.GetString(-943711179)) - 1) & StringDecoder.GetString(-943711179) & FolioControl.SerieFolio & StringDecoder.GetString(-943680817) & clienteCliente.RazonSocial
    End Sub

    ''' <summary>
    ''' Borra controles de la forma
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub BorrarPrincipal()
        ' After the base clean-up, the controls created inside LinesPanel are released, which
        ' empties it so the panels can be rebuilt.
        Call MyBase.BorrarPrincipal()

        ' Borra los objetos dentro de la ficha principal
        Call AppGlobals.Functions.DescargarObjetos(LinesPanel)
    End Sub

    Protected Overrides Sub BotonClick(ByVal mNombre As String, ByVal IndiceContenido As Long)
        ' Clicks that arrive after the form has been disposed are ignored.
        If Me.IsDisposed Then Exit Sub

        Select Case mNombre
            Case StringDecoder.GetString(-943663910)
                ExpedienteCliente()

            Case StringDecoder.GetString(-943663224)
                ' The three related-document buttons open the earlier document as an existing
                ' record. The fourth creates a service visit.
                Call MostrarDocumentoRelacionado(False, dcTipoObjeto.TicketAtencion)
            Case StringDecoder.GetString(-943663262)
                Call MostrarDocumentoRelacionado(False, dcTipoObjeto.CitaDocumento)
            Case StringDecoder.GetString(-943583221)
                Call MostrarDocumentoRelacionado(False, dcTipoObjeto.LlamadaRegistro)
            Case StringDecoder.GetString(-943711011)
                Call MostrarDocumentoRelacionado(True, dcTipoObjeto.VisitaServicio)
            Case StringDecoder.GetString(-943666198)
                ' Email and note actions are recorded on the current workflow line.
                NotaMensajeActividad(LineaFlujoTrabajo, acTipoActividad.Correo, dcTipoObjeto.SinDefinir, 0, String.Empty)
            Case StringDecoder.GetString(-943666178)
                NotaMensajeActividad(LineaFlujoTrabajo, acTipoActividad.Nota, dcTipoObjeto.SinDefinir, 0, String.Empty)
            Case StringDecoder.GetString(-943663356)
                GenerarTicketplan()

            Case StringDecoder.GetString(-943711057)
                AbrirFlujoTrabajo(LineaFlujoTrabajo)
            Case StringDecoder.GetString(-943683305)
                ' Cancelling releases the document and its workflow step.
                LiberarDocumento(Indice, LineaFlujoTrabajo, mTipoObjeto)
        End Select

        ' The base handler always runs after the cases above, including when no case matched.
        MyBase.BotonClick(mNombre, IndiceContenido)
    End Sub

    ''' <summary>
    ''' Inserta el documento modelos de las fases
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub AgregarDocumentoModelo()
        ' One server time stamp is used for every step saved below.
        Dim ahora As Date = AppGlobals.Connection.HoraServidor()
        Dim r As DataRow
        Dim ProcesoActual As clsLineaFlujoTrabajo

        ' Deactivates the earlier processes, marking them Completado when the earlier document is
        ' a contract alteration and EnProceso otherwise.
        ProcesoActual = New clsLineaFlujoTrabajo(LineaFlujoTrabajo.IndiceProcesoLineaFlujoTrabajoInicioDocumentoModelo, AppGlobals.Connection)

        Select Case mTipoDocumentoAnterior
            Case dcTipoObjeto.AlterarContratoDocumento
                ProcesoActual.DesactivarProcesosAnteriores(flEstadoPaso.Completado)
            Case Else
                ProcesoActual.DesactivarProcesosAnteriores(flEstadoPaso.EnProceso)
        End Select

        ProcesoActual.Dispose()
        ProcesoActual = Nothing

        ' Points the line at this client and document. The start-process index is reset to 0 once
        ' it has been used above.
        LineaFlujoTrabajo.IndiceCliente = mIndiceCliente
        LineaFlujoTrabajo.IndiceDocumentoModelo = Indice
        LineaFlujoTrabajo.IndiceProcesoLineaFlujoTrabajoInicioDocumentoModelo = 0

        ' A contract-alteration origin saves the step as Completado without advancing. Any other
        ' origin saves it as Autorizado, advances the process and resets the main session. Both
        ' paths then run the same fixed command with the line index and Indice.
        Select Case mTipoDocumentoAnterior
            Case dcTipoObjeto.AlterarContratoDocumento

                Call LineaFlujoTrabajo.GuardarPaso(Indice, _
                                                   ahora, _
                                                   LicenseManager.CurrentUser.ID, _
                                                   flEstadoPaso.Completado, _
                                                   1, _
                                                   FolioControl.Serie & FolioControl.Folio, _
                                                   False, _
                                                   False, _
                                                   0, _
                                                   True, _
                                                   False, _
                                                   True)


                Call AppGlobals.Connection.Ejecutar(StringDecoder.GetString(-943582558) _
            & LineaFlujoTrabajo.IndiceLineaFlujoTrabajo _
            & StringDecoder.GetString(-943703865) _
            & Indice _
            & StringDecoder.GetString(-943703518) _
                            , False)
            Case Else
                Call LineaFlujoTrabajo.GuardarPaso(Indice, _
                                                   ahora, _
                                                   LicenseManager.CurrentUser.ID, _
                                                   flEstadoPaso.Autorizado, _
                                                   1, _
                                                   FolioControl.Serie & FolioControl.Folio, _
                                                   True, _
                                                   False, _
                                                   0, _
                                                   False, _
                                                   False, _
                                                   True)

                Call AppGlobals.Connection.Ejecutar(StringDecoder.GetString(-943582558) _
            & LineaFlujoTrabajo.IndiceLineaFlujoTrabajo _
            & StringDecoder.GetString(-943703865) _
            & Indice _
            & StringDecoder.GetString(-943703518) _
                            , False)

                Call LineaFlujoTrabajo.AvanzarProceso(True, ahora, False, 0, False, False)
                Call AppGlobals.ResetMainSession()
        End Select

        Select Case mTipoObjeto

            ' For a service, the earlier contract-alteration model document is looked up again so
            ' its matching records can be linked to this sub-line.
            Case dcTipoObjeto.AlterarContratoServicio
                ProcesoActual = New clsLineaFlujoTrabajo(LineaFlujoTrabajo.IndiceProcesoLineaFlujoTrabajoInicioDocumentoModelo, AppGlobals.Connection)

                If ProcesoActual.BuscarTipoDocumentoModeloAnterior(dcTipoObjeto.AlterarContratoDocumento, False) Then
                    'Buscar el contrato al que esta actuación fue asignada
                    Dim rsContrato As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943582527) & Empresa & _
                                                                StringDecoder.GetString(-943703643) & mIndiceCliente & _
                                                                StringDecoder.GetString(-943644780) & ProcesoActual.IndiceDocumentoModelo & _
                                                                StringDecoder.GetString(-943708889) & 30 & _
                                                                StringDecoder.GetString(-943618025), _
                                                                StringDecoder.GetString(-943617992), True, True)
                    Try
                        ' Every contract row returned by the query is given this line's sub-line
                        ' index and a flag of 1, and all are saved together.
                        For Each rContrato As DataRow In rsContrato.Rows
                            rContrato(StringDecoder.GetString(-943677366)) = Me.LineaFlujoTrabajo.IndiceSubLinea
                            rContrato(StringDecoder.GetString(-943715301)) = 1
                        Next
                        Call AppGlobals.Connection.Guardar(StringDecoder.GetString(-943617992), True)
                    Finally
                        If Not rsContrato Is Nothing Then
                            rsContrato.Dispose()
                        End If
                    End Try
                End If

                'Encabezado del documento en turno
                Using Rs As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943700531), StringDecoder.GetString(-943681577), True, True)
                    ' Adds a contract-alteration header for the client. It stores the
                    ' model-document index, the current user, the chosen action and an activity
                    ' type of TicketServicio, and it points back to this document through Indice.
                    r = Rs.NewRow
                    Rs.Rows.Add(r)

                    AppGlobals.Connection.ValoresPredeterminados(Rs, r)
                    r.Item(StringDecoder.GetString(-943717296)) = Empresa
                    r.Item(StringDecoder.GetString(-943716875)) = mIndiceCliente
                    r.Item(StringDecoder.GetString(-943700982)) = ProcesoActual.IndiceDocumentoModelo
                    r.Item(StringDecoder.GetString(-943717850)) = dcTipoObjeto.AlterarContratoDocumento
                    r.Item(StringDecoder.GetString(-943714825)) = LicenseManager.CurrentUser.ID
                    r.Item(StringDecoder.GetString(-943717840)) = LicenseManager.CurrentUser.Nombre
                    r.Item(StringDecoder.GetString(-943715301)) = 1
                    r.Item(StringDecoder.GetString(-943700953)) = CLng(Me.ActionButton.Tag)
                    r.Item(StringDecoder.GetString(-943700943)) = acTipoActividad.TicketServicio
                    r.Item(StringDecoder.GetString(-943699599)) = Indice
                    AppGlobals.Connection.Guardar(StringDecoder.GetString(-943681577), True)
                End Using

                Call ProcesoActual.Dispose()
                ProcesoActual = Nothing
        End Select
    End Sub


    Private Sub CargarBoton(ByVal sender As Object, ByVal e As System.EventArgs) Handles ActionButton.Click
        ' The selection opens only while saving is allowed.
        If Not GuardarVisible Then Exit Sub
        CargarBoton(CType(sender, Button).Name)
    End Sub

    ''' <summary>
    ''' Carga las modificaciones del indicador
    ''' </summary>
    ''' <param name="NombreBoton">Nombre del boton que va a buscar los datos para cargar</param>
    ''' <remarks></remarks>
    Private Sub CargarBoton(ByVal NombreBoton As String)
        ' Only the action button's name triggers a selection. Any other name does nothing.
        If Not GuardarVisible Then Exit Sub

        Dim Serv As New Collection

        Select Case NombreBoton
            Case StringDecoder.GetString(-943582745)
                If Me.LineaFlujoTrabajo Is Nothing Then Exit Sub

                ' The filter text is built from a fixed start and then, for each row returned, a
                ' fixed separator plus the row's value, before a fixed closing text is appended.
                Dim Mensaje As String = StringDecoder.GetString(-943657976)

                Dim rsCampos As DataTable

                Select Case mTipoObjeto
                    Case dcTipoObjeto.ConclusionTicketAtencion
                        rsCampos = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943638058) & Me.LineaFlujoTrabajo.IndicePasoFlujoTrabajo & _
                                                            StringDecoder.GetString(-943670263) & 11 & _
                                                            StringDecoder.GetString(-943708889) & 9 & _
                                                            StringDecoder.GetString(-943660922) & 23 & _
                                                            StringDecoder.GetString(-943660867), True)
                        Try
                            For Each rCampo As DataRow In rsCampos.Rows
                                Mensaje = Mensaje & StringDecoder.GetString(-943717017) & CStr(rCampo(StringDecoder.GetString(-943716875)))
                            Next
                        Finally
                            If Not rsCampos Is Nothing Then
                                rsCampos.Dispose()
                            End If
                        End Try

                    Case dcTipoObjeto.AlterarContratoServicio
                        ' The first number in the query is 2 when the earlier document is a
                        ' contract alteration and 1 otherwise.
                        rsCampos = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943579898) & CByte(IIf(mTipoDocumentoAnterior = dcTipoObjeto.AlterarContratoDocumento, 2, 1)) & _
                                                               StringDecoder.GetString(-943695374) & Me.LineaFlujoTrabajo.IndicePasoFlujoTrabajo & _
                                                               StringDecoder.GetString(-943709721) & 11 & _
                                                               StringDecoder.GetString(-943709555) & 9 & _
                                                               StringDecoder.GetString(-943630674) & 27 & _
                                                               StringDecoder.GetString(-943630650), True)
                        Try
                            For Each rCampo As DataRow In rsCampos.Rows
                                Mensaje = Mensaje & StringDecoder.GetString(-943717017) & CStr(rCampo(StringDecoder.GetString(-943716875)))
                            Next
                        Finally
                            If Not rsCampos Is Nothing Then
                                rsCampos.Dispose()
                            End If
                        End Try

                End Select

                Mensaje &= StringDecoder.GetString(-943695351)

                ' Opens the general selection list for tickets or service visits. The chosen item
                ' comes back through InformacionDocumentoEnlaceSeleccion, with the form disabled
                ' and enabled again through GeneralHabilitado.
                Select Case mTipoObjeto
                    Case dcTipoObjeto.ConclusionTicketAtencion
                        Call AppGlobals.General.SeleccionGeneral(AddressOf GeneralHabilitado, tsgTipoSeleccion.TicketAtencion, Empresa, 0, CLng(ActionButton.Tag), AddressOf InformacionDocumentoEnlaceSeleccion, True, 1, Mensaje, Nothing, 0, False, String.Empty, String.Empty, Me, Nothing, False)
                    Case dcTipoObjeto.AlterarContratoServicio
                        Call AppGlobals.General.SeleccionGeneral(AddressOf GeneralHabilitado, tsgTipoSeleccion.VisitaServicio, Empresa, 0, CLng(ActionButton.Tag), AddressOf InformacionDocumentoEnlaceSeleccion, True, 2, Mensaje, Nothing, 0, False, String.Empty, String.Empty, Me, Nothing, False)
                End Select
        End Select

        Do While Serv.Count > 0
            CType(Serv.Item(Serv.Count), celValores).Dispose()
            Serv.Remove(Serv.Count)
        Loop
    End Sub

    Private Sub InformacionDocumentoEnlaceSeleccion(ByVal IndiceObjeto As Long, ByVal DobleClick As Int32, ByVal Coleccion As Collection, ByRef Cancelar As Boolean)
        ' An empty selection changes nothing. Only the first selected item is used.
        If Coleccion.Count = 0 Then Exit Sub

        Dim cv As celValores
        Dim rs As DataTable

        cv = CType(Coleccion.Item(1), celValores)

        ' Mode 1 also looks up the type of document linked to the chosen item. A value below 1
        ' means no link. If no row is found, the method exits without changing the button. Mode 2
        ' only takes the name and index.
        Select Case DobleClick
            Case 1
                rs = AppGlobals.Connection.Consultar( _
                            StringDecoder.GetString(-943638058) & cv.Indice & _
                            StringDecoder.GetString(-943670263) & 9 & _
                            StringDecoder.GetString(-943708889) & 22 & _
                            StringDecoder.GetString(-943660922) & 24 & _
                            StringDecoder.GetString(-943660867), _
                            True)
                Using rs
                    If rs.Rows.Count > 0 Then
                        With rs.Rows(0)
                            If CLng(.Item(StringDecoder.GetString(-943716875))) < 1 Then
                                mTipoObjetoDocumentoEnlace = dcTipoObjeto.SinDefinir
                            Else
                                mTipoObjetoDocumentoEnlace = CType(.Item(StringDecoder.GetString(-943716875)), dcTipoObjeto)
                            End If
                        End With
                    Else
                        Exit Sub
                    End If
                End Using

                ActionButton.Text = cv.ColN(1)
                ActionButton.Tag = cv.Indice
                Call AppGlobals.Functions.DarFoco(NotesTextBox, False)
            Case 2
                ActionButton.Text = cv.ColN(1)
                ActionButton.Tag = cv.Indice
                Call AppGlobals.Functions.DarFoco(NotesTextBox, False)
        End Select
        ' Any accepted selection, including an unrecognised mode, marks tab 1 as modified, which
        ' allows Guardar to run.
        ObtenerFichas().BotonModificando(1) = True
    End Sub

    ''' <summary>
    ''' Obtiene el indice del documento enlace, en el caso de modificación o carga, se genera el proceso
    ''' de carga de documento, o de asignación de un documento nuevo
    ''' </summary>
    ''' <param name="IndiceDocumento">
    ''' Indice del documento enlace en modificación
    ''' </param>
    ''' <param name="Nuevo">
    ''' Indica si el documento a cargar es nuevo
    ''' </param>
    ''' <remarks></remarks>
    Private Sub ObtenerIndiceDocumentoEnlace(ByVal IndiceDocumento As Long, ByVal Nuevo As Boolean)
        ' A returned index of -1 closes this window without saving. Any other index is ignored.
        If IndiceDocumento = -1 Then
            ObtenerFichas().BotonModificando(1) = False
            Me.Close()
        End If

    End Sub


    Private Sub ExpedienteCliente()
        ' Without a client there is no file to open.
        If mIndiceCliente = 0 Then Exit Sub

        Call AppGlobals.OpenFormByName(StringDecoder.GetString(-943669383), Empresa, mIndiceCliente, 2, 0, 0, 0, dcTipoObjeto.SinDefinir, Nothing, Nothing, Nothing, Nothing, False, 0, 0, 0)
    End Sub

    Public Overrides ReadOnly Property Nombre() As String
        Get
            ' The same decoded name is given to the ticket form created in
            ' MostrarDocumentoRelacionado.
            Return StringDecoder.GetString(-943663401)
        End Get
    End Property


    ''' <summary>
    ''' Abre una accion directa al documento en cuestión
    ''' </summary>
    ''' <param name="Nuevo">Indica si el documento se crea nuevo</param>
    ''' <param name="TipoDocumento">Tipo de documento a abrir</param>
    ''' <remarks></remarks>
    Private Function MostrarDocumentoRelacionado(ByVal Nuevo As Boolean, ByVal TipoDocumento As dcTipoObjeto) As Boolean
        Dim mIndice As Long
        Dim LineaProceso As clsLineaFlujoTrabajo

        ' Existing related documents open with the earlier document's index. New ones start at
        ' index 0.
        If Not Nuevo Then
            mIndice = mIndiceDocumentoAnterior
        Else
            mIndice = 0
        End If

        If Not Nuevo Then
            Select Case TipoDocumento
                Case dcTipoObjeto.TicketAtencion
                    ' Each existing document opens with ObtenerIndiceDocumentoEnlace as a
                    ' callback, so a -1 result closes this window. The appointment form receives
                    ' the document type where the other two receive the client.
                    Call AppGlobals.OpenFormByName(StringDecoder.GetString(-943717178), Empresa, mIndice, mIndiceCliente, 0, 0, 0, mTipoObjeto, Nothing, Nothing, AddressOf ObtenerIndiceDocumentoEnlace, Nothing, False, 0, 0, 0)
                Case dcTipoObjeto.CitaDocumento
                    Call AppGlobals.OpenFormByName(StringDecoder.GetString(-943674854), Empresa, mIndice, TipoDocumento, 0, 0, 0, mTipoObjeto, Nothing, Nothing, AddressOf ObtenerIndiceDocumentoEnlace, Nothing, False, 0, 0, 0)
                Case dcTipoObjeto.LlamadaRegistro
                    Call AppGlobals.OpenFormByName(StringDecoder.GetString(-943663364), Empresa, mIndice, mIndiceCliente, 0, 0, 0, mTipoObjeto, Nothing, Nothing, AddressOf ObtenerIndiceDocumentoEnlace, Nothing, False, 0, 0, 0)
            End Select
        Else
            Select Case TipoDocumento
                ' Any previous linked form is disposed first. A new ticket form is created only
                ' for TicketAtencion.
                Case dcTipoObjeto.TicketAtencion, dcTipoObjeto.CitaDocumento
                    If Not FrmTicketPlan Is Nothing Then
                        Call FrmTicketPlan.Dispose()
                    End If

                    Select Case TipoDocumento
                        Case dcTipoObjeto.TicketAtencion
                            FrmTicketPlan = New frm_atTicketAtencion
                    End Select

                    ' The linked document is loaded against the process that started the model
                    ' document, and it is marked as a linked document before loading.
                    LineaProceso = New clsLineaFlujoTrabajo(LineaFlujoTrabajo.IndiceProcesoLineaFlujoTrabajoInicioDocumentoModelo, AppGlobals.Connection)

                    FrmTicketPlan.DocumentoEnlace = True

                    Select Case TipoDocumento
                        Case dcTipoObjeto.TicketAtencion
                            FrmTicketPlan.Name = StringDecoder.GetString(-943663401)
                            FrmTicketPlan.Cargar(mIndice, Empresa, mIndiceCliente, 0, 0, 0, mTipoObjeto, LineaProceso)
                            FrmTicketPlan.ShowInTaskbar = False
                            FrmTicketPlan.Show(Me)

                            GeneralHabilitado(False)
                            ' Waits for the linked form to close by polling while this form is
                            ' disabled. Guardar and ValidarCampos then read the form's saved
                            ' state.
                            While FrmTicketPlan.Abierto
                                Application.DoEvents()
                                Call System.Threading.Thread.Sleep(AppGlobals.PollIntervalMs)
                            End While
                            GeneralHabilitado(True)
                    End Select
                Case dcTipoObjeto.VisitaServicio

                    ' A service visit can start only while the line is in process. It opens with
                    ' the earlier document's data, and this window then closes. Otherwise a
                    ' message is shown and False is returned.
                    If Me.LineaFlujoTrabajo.Estado = flEstadoPaso.EnProceso Then
                        Call AppGlobals.OpenFormInstance(mIndiceCliente, StringDecoder.GetString(-943717149), Empresa, 0, dcTipoObjeto.VisitaServicio, mIndiceDocumentoAnterior, 0, mTipoDocumentoAnterior, TipoObjetoPropietario, LineaFlujoTrabajo, Nothing, Nothing, Nothing, False, 0, 0, 0)
                        Call Me.Close()
                    Else
                        MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Nombre, StringDecoder.GetString(-943717423), 4, String.Empty), MsgBoxStyle.Information, StringDecoder.GetString(-943712925))
                        Return False
                    End If
            End Select
        End If

        Return True
    End Function

#Region "Menu Botones Documento Partida"

    Protected Overrides Function MostrarGuardar(ByVal Valor As Boolean) As Boolean
        ' The base decides the final save visibility. The cancel-related button is shown only
        ' while saving is hidden, and vice versa.
        Valor = MyBase.MostrarGuardar(Valor)
        Call AppGlobals.Functions.BotonVisible(MainToolStrip, StringDecoder.GetString(-943711011), Not Valor, False)

        Return Valor
    End Function

#End Region

    Private Sub GenerarTicketplan()
        ' Opens a new message form for the client on the current workflow line, passing the
        ' current user's ID.
        Dim frmMensaje As frm_crMensaje = CType(AppGlobals.OpenFormInstance(mIndiceCliente, _
                                   StringDecoder.GetString(-943717132), _
                                   Me.Empresa, 0, -2, _
                                   mIndiceCliente, 0, 0, _
                                   dcTipoObjeto.Mensaje, LineaFlujoTrabajo, _
                                   Nothing, Nothing, Nothing, True, _
                                   LicenseManager.CurrentUser.ID, 0, 0), frm_crMensaje)
    End Sub

    ''' <summary>
    ''' Cancela el documento y libera el paso del flujo de trabajo
    ''' </summary>
    ''' <remarks></remarks>
    Private Function LiberarDocumento(ByVal IndiceDocumento As Long, ByVal Linea As clsLineaFlujoTrabajo, ByVal TipoObjeto As dcTipoObjeto) As Boolean
        ' Asks for confirmation with No as the default. Answering No leaves everything unchanged.
        If MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Nombre, StringDecoder.GetString(-943717423), 5, String.Empty), MsgBoxStyle.YesNo Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2, StringDecoder.GetString(-943712925)) = MsgBoxResult.No Then
            Return False
        End If

        Using frm As New frm_flCancelarDocumento
            With frm
                Call .Cargar(Empresa, IndiceDocumento, TipoObjeto, Linea, False, False)
                Call AppGlobals.Functions.CentrarForma(Me, frm)
                .ShowInTaskbar = False
                .Show(Me)

                GeneralHabilitado(False)
                ' Waits for the cancel dialog by polling with DoEvents and a sleep while this form
                ' is disabled.
                While .Abierto
                    Application.DoEvents()
                    Call System.Threading.Thread.Sleep(AppGlobals.PollIntervalMs)
                End While
                GeneralHabilitado(True)

                ' Unless the dialog was cancelled, the document is shown as cancelled, the step
                ' display is refreshed from the line, and two buttons are hidden.
                If Not .Cancelado Then
                    mEstadoDocumento = dcEstadoDocumento.Cancelado
                    FolioControl.EstadoDocumento(mEstadoDocumento, Date.MinValue)
                    FolioControl.EstadoPaso(Linea)
                    Call AppGlobals.Functions.BotonVisible(MainToolStrip, StringDecoder.GetString(-943683305), False, True)
                    Call AppGlobals.Functions.BotonVisible(MainToolStrip, StringDecoder.GetString(-943683265), False, True)
                End If
            End With
        End Using

        ' The result is always False, whether or not the document was cancelled.
        Return False
    End Function

End Class
