' Loads, edits and saves one scheduled-order document (dcTipoObjeto.PedidoProgramado) for a single
' client, together with its validity dates, coverage, responsible person and workflow step. Cargar
' builds the window through MostrarFicha(0) and the client header; CargarFicha then fills tab 1
' either with defaults for a new document or from the stored row. The picker buttons and the
' duration box write their values into the Tag of btnVigencia, btnVencimiento and btnAprobacion,
' and mark tab 1 as modifying. Guardar validates through GuardarGeneral, then runs
' GuardarComplementos between database statements; for a new document that path also creates the
' credit and installment rows (GuardarDetalleDocumento) and advances the workflow
' (GuardarCalendario), whose ModificadoVar decides whether the window closes afterwards.
Imports DrataLor
Imports DrataLor.Estructuras
Public Class frm_srContrato

    ''' <summary>
    ''' Client record that DatosCliente passes to Variables.MostrarDatosCliente; its RazonSocial is
    ''' then read for the window title.
    ''' </summary>
    Private celClienteVar As celCliente
    ''' <summary>
    ''' Current document state. It is read from the stored row on load, set when a new document is
    ''' saved, by GuardarCalendario and by Cancelar_Click, and it decides whether the cancel button
    ''' appears and whether Modificar may start an edit.
    ''' </summary>
    Private dcEstadoDocumentoVar As dcEstadoDocumento

    ''' <summary>
    ''' Client key received in Cargar, replaced by the stored value when an existing document loads,
    ''' and written to new rows, workflow steps and the change log.
    ''' </summary>
    Private IndiceCliente As Long
    ''' <summary>
    ''' Key of the document this one is created from; when greater than 0 a new document derives its
    ''' expiry from that row, and GuardarDetalleDocumento reads the payment form and pending balance
    ''' from it.
    ''' </summary>
    Private IndiceDocumentoAnterior As Long
    ''' <summary>
    ''' Object type copied from the source document's row and stored in the new document's row.
    ''' </summary>
    Private TipoObjeto_Pendiente As dcTipoObjeto
    ''' <summary>
    ''' Set to 0 by Guardar before saving and to 1 by GuardarCalendario while the workflow still has
    ''' pending steps; Guardar closes the window when it ends up as 1.
    ''' </summary>
    Private ModificadoVar As Byte

    ''' <summary>
    ''' Runs the base load first, then keeps the client and source-document keys in fields so that
    ''' CargarFicha and the save methods can use them later.
    ''' </summary>
    Public Overrides Sub Cargar(ByVal mIndice As Long, ByVal mEmpresa As Long, ByVal mIndiceCliente As Long, ByVal mIndiceDocumentoAnterior As Long, ByVal Opcion3 As Long, ByVal Opcion4 As Long, ByVal mTipoObjetoPropietario As dcTipoObjeto, ByVal mLineaFlujoTrabajo As clsLineaFlujoTrabajo)

        MyBase.Cargar(mIndice, mEmpresa, mIndiceCliente, IndiceDocumentoAnterior, Opcion3, Opcion4, mTipoObjetoPropietario, mLineaFlujoTrabajo)

        IndiceDocumentoAnterior = mIndiceDocumentoAnterior
        IndiceCliente = mIndiceCliente

        ' Tab 0 builds the toolbar and tab buttons before TerminarCarga; the client data is filled
        ' last because it looks up a control inside the header panel that BuildSidebarPanel adds
        ' to the sidebar.
        MostrarFicha(0)
        TerminarCarga(False)

        BuildSidebarPanel(ObtenerPanelCabecera(), 3)
        DatosCliente()

    End Sub
    ''' <summary>
    ''' Loads the client, fills the client panel (found by control name in the header panel) and
    ''' sets the title to the business name, a separator text and the document's series and folio.
    ''' </summary>
    Private Sub DatosCliente()
        Variables.MostrarDatosCliente(Connection, celClienteVar, IndiceCliente, False, Empresa, 0)
        FillClientPanel(ObtenerPanelCabecera().Controls(StringDecoder.GetString(-943674371)), celClienteVar)
        TituloVentana(celClienteVar.RazonSocial & StringDecoder.GetString(-943680817) & Me.ocxFolioDocumento.SerieFolio)

    End Sub
    ''' <summary>
    ''' Cargando stays True while the tab is prepared and filled, and it is cleared before the base
    ''' handler runs. Tab 1 gives the tab panel this document's context, tab 3 loads the detail view
    ''' with a caption ending in the folio, and tab 2 needs no extra setup.
    ''' </summary>
    Protected Overrides Sub FichaClick(ByVal mBoton As String, ByVal IndiceContenido As Long, ByRef Cancelar As Boolean)

        Cargando = True
        MostrarFicha(IndiceContenido)
        CargarFicha(IndiceContenido)

        Select Case IndiceContenido

            Case 1
                Me.pnlFichasVentana.SetContext(Empresa, IndiceCliente, Indice, dcTipoObjeto.PedidoProgramado, 0)

            Case 2

            Case 3
                Me.ocxFichasDetalleVentana.LoadDocument(Empresa, 0, 0, Indice, StringDecoder.GetString(-943514327) & Me.ocxFolioDocumento.SerieFolio, dcTipoObjeto.PedidoProgramado)

        End Select

        Cargando = False

        MyBase.FichaClick(mBoton, IndiceContenido, Cancelar)

    End Sub
    ''' <summary>
    ''' Index 0 builds the whole window frame: tab buttons, toolbar buttons, the personnel and folio
    ''' controls, and the object logo. Any other index is only marked as prepared the first time it
    ''' is seen.
    ''' </summary>
    Private Sub MostrarFicha(ByVal IndiceContenido As Long)
        Dim mFichas As objFichas.Fichas

        If IndiceContenido = 0 Then

            BotonGeneral()

            ' Tab buttons are added only while none exist, so a repeated call does not duplicate
            ' them. A new document gets only the first tab; an existing one also shows the tab
            ' panel and gets tab 3.
            If ObtenerFichas().TotalBotones = 0 Then
                mFichas = ObtenerFichas()
                AddToolStripButtonFor(Nombre, mFichas, StringDecoder.GetString(-943674868), 1, StringDecoder.GetString(-943674868), "", 1, Nothing, Nothing, 1)
                EstablecerFichas(mFichas)

                AgregarMenuConfig(StringDecoder.GetString(-943674868), 1)
                If Nuevo = True Then
                Else
                    Me.pnlFichasVentana.Show()
                    mFichas = ObtenerFichas()
                    AddToolStripButtonFor(Nombre, mFichas, StringDecoder.GetString(-943655368), 3, StringDecoder.GetString(-943674868), "", 3, Nothing, Nothing, 1)
                    EstablecerFichas(mFichas)
                    AgregarMenuConfig(StringDecoder.GetString(-943655368), 3)
                End If

            End If
            ' Save starts hidden; CargarFicha shows it right away for a new document.
            MostrarGuardar(False)

            Me.ocxPersonal.Iniciar(Connection, My.Application.Info, Empresa, dcTipoObjeto.Personal, True, False)
            Me.ocxFolioDocumento.Iniciar(Connection, My.Application.Info, Empresa, dcTipoObjeto.PedidoProgramado)

            accBoton.Tag = ""

            ' The button that BotonClick routes to VerCliente, with its two separators, is added
            ' only if its key is not already on the bar.
            If Not Me.acbBarra.Items.ContainsKey(StringDecoder.GetString(-943663910)) Then
                AddToolStripSeparator(Me.acbBarra, StringDecoder.GetString(-943671815), "")
                AddToolStripButton("", Me.acbBarra, StringDecoder.GetString(-943663910), 14, StringDecoder.GetString(-943663214), "", 0, New EventHandler(AddressOf BarraBotonClick), "", 1)
                AddToolStripSeparator(Me.acbBarra, StringDecoder.GetString(-943639449), "")
            End If

            ' Without this permission two toolbar buttons are hidden. One of them is the button
            ' Modificar checks, so existing documents become read-only.
            If Not LicenseManager.HasPermission(StringDecoder.GetString(-943514314), Empresa) Then
                Functions.BotonVisible(Me.acbBarra, StringDecoder.GetString(-943684645), False, True)
                Functions.BotonVisible(Me.acbBarra, StringDecoder.GetString(-943682002), False, True)
            End If

            ' This adds the button BotonClick routes to AbrirFlujoTrabajo, a separator, and the
            ' button routed to CancelarSolicitud; CargarFicha and MostrarGuardar later show or
            ' hide that separator and that button.
            AddToolStripButton("", Me.acbBarra, StringDecoder.GetString(-943711057), 17, StringDecoder.GetString(-943711057), "", 0, New EventHandler(AddressOf BarraBotonClick), "", 1)
            AddToolStripSeparator(Me.acbBarra, StringDecoder.GetString(-943514287), "")
            AddToolStripButton(Nombre, Me.acbBarra, StringDecoder.GetString(-943514271), 2, StringDecoder.GetString(-943514252), "", 0, New EventHandler(AddressOf BarraBotonClick), "", 1)

            ' Adds the standard toolbar with the same click handler, so every button key ends up
            ' in BotonClick.
            BuildToolbar(Me.acbBarra, True, False, True, False, False, True, False, True, New EventHandler(AddressOf BarraBotonClick), False, False)
            LogoTipoObjeto(dcTipoObjeto.PedidoProgramado, 2)

            ' Leaves before the prepared-flag logic below, which only applies to tabs other than
            ' 0.
            Exit Sub
        End If

        ' Each tab other than 0 is prepared once; the flag stops any later preparation from
        ' running again.
        If ObtenerFichas().BotonPreparado(IndiceContenido) = True Then Exit Sub
        ObtenerFichas().BotonPreparado(IndiceContenido) = True

        Select Case IndiceContenido

            Case 1

        End Select
    End Sub
    ''' <summary>
    ''' Fills a tab once, guarded by BotonCargado. A new document takes the defaults branch whatever
    ''' index is passed, and that branch marks tab 1 as loaded. An existing document loads the
    ''' requested tab from the database and marks that tab as loaded and unmodified.
    ''' </summary>
    Private Sub CargarFicha(ByVal IndiceContenido As Long)
        Dim DocumentoNormalizado As Boolean
        Dim dr As DataRow
        Dim fPaso1 As Date
        Dim iPaso1 As Integer

        If ObtenerFichas().BotonCargado(IndiceContenido) = True Then Exit Sub

        ' Defaults for a new document: the current user's personnel key and a new folio. Tab 1 is
        ' marked loaded but not modifying, so Guardar refuses to save until an edit sets
        ' BotonModificando(1).
        If Nuevo = True Then
            Me.ocxPersonal.IndicePersonal = LicenseManager.CurrentUser.IndicePersonal(Empresa)

            Me.ocxFolioDocumento.CargarNuevo(True, "", "")

            MostrarFicha(1)
            ObtenerFichas().BotonModificando(1) = False
            ObtenerFichas().BotonCargado(1) = True

            ' A coverage Tag of 0 means nothing is chosen, and GuardarGeneral rejects it.
            Me.btnAprobacion.Tag = 0

            ' Both dates start as today's date; the pickers, the duration box or the source
            ' document below can change them.
            Me.btnVigencia.Tag = Now.Date
            Me.btnVencimiento.Tag = Now.Date

            ' When a workflow line was passed in, it is moved on to this document type before the
            ' form is filled.
            If LineaFlujoTrabajo Is Nothing = False Then LineaFlujoTrabajo.AvanzarDocumento(dcTipoObjeto.PedidoProgramado)

            ' The expiry is derived from the source row. Starting from server time, the loop adds
            ' one period per count: type 1 adds N days, 2 one week, 3 fifteen days, 4 N months,
            ' where N comes from another column. Example: type 4, N = 1, count 12, starting on the
            ' 10th gives the 10th twelve months later, and the expiry is the 9th. This expects the
            ' query to return at least one row, since Rows(0) is read directly.
            If IndiceDocumentoAnterior > 0 Then
                Using dt As DataTable = Connection.Consultar(StringDecoder.GetString(-943514214) & IndiceDocumentoAnterior, True)
                    dr = dt.Rows(0)

                    TipoObjeto_Pendiente = dr.Item(StringDecoder.GetString(-943717850))
                    'Fecha de Paso
                    fPaso1 = Connection.HoraServidor

                    ' The upper bound is read once from the row; a count of 0 leaves the start
                    ' time unchanged, which makes the expiry the previous day.
                    For iPaso1 = 1 To dr.Item(StringDecoder.GetString(-943714819))
                        Select Case CByte(dr.Item(StringDecoder.GetString(-943714845)))
                            Case 1
                                fPaso1 = DateAdd(DateInterval.Day, CInt(dr.Item(StringDecoder.GetString(-943715327))), fPaso1)
                            Case 2
                                fPaso1 = DateAdd(DateInterval.WeekOfYear, 1, fPaso1)
                            Case 3
                                fPaso1 = DateAdd(DateInterval.Day, 15, fPaso1)
                            Case 4
                                fPaso1 = DateAdd(DateInterval.Month, CInt(dr.Item(StringDecoder.GetString(-943715327))), fPaso1)
                        End Select
                    Next
                    ' The expiry is the day before the last computed step, with the time part
                    ' dropped.
                    Me.btnVencimiento.Tag = DateAdd(DateInterval.Day, -1, fPaso1.Date)

                    dr = Nothing
                    Me.txtDuracion.Text = Functions.MostrarTiempo(Me.btnVigencia.Tag, Me.btnVencimiento.Tag, grTipoTiempo.Dias)
                End Using
            End If

            ' The buttons display the Tag values; the Tags stay the source for saving.
            Me.btnVigencia.Text = Functions.Formato(Me.btnVigencia.Tag, tvTipoCampo.FechaHora, 0, True, False)
            Me.btnVencimiento.Text = Functions.Formato(Me.btnVencimiento.Tag, tvTipoCampo.FechaHora, 0, True, False)

            MostrarGuardar(True)
        Else
            Select Case IndiceContenido
                Case 1
                    ' An existing tab 1 is read by Indice. Bound fields are filled by
                    ' CargarCamposVentana, and the controls that are not bound (folio, personnel,
                    ' coverage, dates, state, workflow) are set by hand from the same row.
                    Using dt As DataTable = Connection.Consultar(StringDecoder.GetString(-943514595) & Indice, True)
                        Connection.CargarCamposVentana(Me, Campos, dt, "Documento", False)

                        dr = dt.Rows(0)
                        Me.IndiceCliente = dr.Item(StringDecoder.GetString(-943716875))

                        Me.ocxFolioDocumento.Serie = dr(StringDecoder.GetString(-943715989))
                        Me.ocxFolioDocumento.Folio = dr(StringDecoder.GetString(-943715995))

                        Me.ocxPersonal.IndicePersonal = dr(StringDecoder.GetString(-943703066))

                        ' The coverage Tag keeps the key used by GuardarGeneral and the save
                        ' methods; the button text shows its description.
                        Me.btnAprobacion.Tag = CLng(dr(StringDecoder.GetString(-943700673)))
                        Me.btnAprobacion.Text = Variables.MostrarTipoCobertura(Connection, dr(StringDecoder.GetString(-943700673)))

                        Me.btnVigencia.Tag = CDate(dr.Item(StringDecoder.GetString(-943714845)))
                        Me.btnVencimiento.Tag = CDate(dr.Item(StringDecoder.GetString(-943706937)))

                        Me.btnVigencia.Text = Functions.Formato(Me.btnVigencia.Tag, tvTipoCampo.FechaHora, 0, True, False)
                        Me.btnVencimiento.Text = Functions.Formato(Me.btnVencimiento.Tag, tvTipoCampo.FechaHora, 0, True, False)
                        Me.txtDuracion.Text = Functions.MostrarTiempo(Me.btnVigencia.Tag, Me.btnVencimiento.Tag, grTipoTiempo.Dias)

                        ' The state is kept in the field and passed to the folio control together
                        ' with the stored expiry value.
                        Me.dcEstadoDocumentoVar = dr(StringDecoder.GetString(-943703114))
                        Me.ocxFolioDocumento.EstadoDocumento(Me.dcEstadoDocumentoVar, dr(StringDecoder.GetString(-943706937)))

                        ' The source key, the pending type and a new workflow line object are
                        ' rebuilt from the row, so later saves and cancellations act on this
                        ' document's stored workflow line.
                        Me.IndiceDocumentoAnterior = dr(StringDecoder.GetString(-943689321))
                        Me.TipoObjeto_Pendiente = CType(dr(StringDecoder.GetString(-943716319)), dcTipoObjeto)
                        Me.LineaFlujoTrabajo = New clsLineaFlujoTrabajo(dr(StringDecoder.GetString(-943693849)), Indice, dcTipoObjeto.PedidoProgramado, Connection)
                        ocxFolioDocumento.EstadoPaso(LineaFlujoTrabajo)

                        Me.txtObservaciones.Text = Connection.LeerObservaciones(dcTipoObjeto.PedidoProgramado, Indice)

                        dr = Nothing
                    End Using

                    ' The query uses this document's key with the constants 202 and 1. If it
                    ' returns any rows, the button routed to CancelarSolicitud and the separator
                    ' before it are hidden; otherwise both are shown.
                    Using dt As DataTable = Connection.Consultar(StringDecoder.GetString(-943514547) & Indice & StringDecoder.GetString(-943708889) & 202 & StringDecoder.GetString(-943593783) & CByte(1) & StringDecoder.GetString(-943514486), True)

                        If dt.Rows.Count > 0 Then
                            Functions.BotonVisible(Me.acbBarra, StringDecoder.GetString(-943514271), False, False)
                            Functions.BotonVisible(Me.acbBarra, StringDecoder.GetString(-943514287), False, False)
                        Else
                            Functions.BotonVisible(Me.acbBarra, StringDecoder.GetString(-943514271), True, True)
                            Functions.BotonVisible(Me.acbBarra, StringDecoder.GetString(-943514287), True, True)
                        End If
                    End Using

                    'permitir cancelar
                    DocumentoNormalizado = False
                    ' The cancel button is offered only for the Bloqueado, Autorizado, Surtido and
                    ' SurtidoParcial states, and the permission check below can still withdraw it.
                    If Me.dcEstadoDocumentoVar = dcEstadoDocumento.Bloqueado Or Me.dcEstadoDocumentoVar = dcEstadoDocumento.Autorizado Or Me.dcEstadoDocumentoVar = dcEstadoDocumento.Surtido Or Me.dcEstadoDocumentoVar = dcEstadoDocumento.SurtidoParcial Then
                        DocumentoNormalizado = True
                    End If

                    If Not LicenseManager.HasPermission(StringDecoder.GetString(-943514454), Me.Empresa) Then
                        DocumentoNormalizado = False
                    End If

                    If DocumentoNormalizado = True Then
                        Me.MostrarCancelar(Me.acbBarra)
                    End If

                    ' A cancelled document hides the same two buttons as the missing-permission
                    ' case, so Modificar refuses to edit it.
                    If Me.dcEstadoDocumentoVar = dcEstadoDocumento.Cancelado Then
                        Functions.BotonVisible(Me.acbBarra, StringDecoder.GetString(-943684645), False, True)
                        Functions.BotonVisible(Me.acbBarra, StringDecoder.GetString(-943682002), False, True)
                    End If

                    ShowNotesForType(Me, dcTipoObjeto.Nota, Me.Indice)

            End Select
            ' The existing-document branch marks the tab as loaded and unmodified; the
            ' new-document branch already did this for tab 1.
            ObtenerFichas().BotonModificando(IndiceContenido) = False
            ObtenerFichas().BotonCargado(IndiceContenido) = True
        End If

    End Sub
    ''' <summary>
    ''' A new document with no user edits is not saved. Validation runs before any database
    ''' statement. GuardarComplementos runs between one statement executed before it and one of two
    ''' executed after it: one on failure, which stops the save, and another on success.
    ''' </summary>
    Protected Overrides Function Guardar() As Boolean
        If Nuevo = True And ObtenerFichas().BotonModificando(1) = False Then Return False

        If GuardarGeneral(1) = False Then Return False
        ' Reset here so that only GuardarCalendario, during this save, can ask for the window to
        ' close.
        Me.ModificadoVar = 0

        Espera_Guardar(True)
        Connection.Ejecutar(StringDecoder.GetString(-943703920), False)

        If GuardarComplementos(1) = False Then
            Connection.Ejecutar(StringDecoder.GetString(-943712770), False)
            Espera_Guardar(False)
            Return False
        End If

        ' Guardado is called while Nuevo still shows whether this save created the document.
        Guardado(Indice, Nuevo)

        Connection.Ejecutar(StringDecoder.GetString(-943708796), False)
        Espera_Guardar(False)

        ' For a new document: logs an addition, clears Nuevo, moves the open-window entry from
        ' IndiceOrigen to the new key, shows the tab panel and reloads tab 1. With Nuevo now
        ' False, that reload goes through the existing-document branch.
        If Nuevo = True Then
            Connection.GuardarBitacora(dcTipoObjeto.PedidoProgramado, Indice, IndiceCliente, "", Empresa, grTipoBitacora.Agregar)
            Nuevo = False

            MoveOpenEntry(IndiceOrigen, Me.Name, Empresa, Indice, 0)
            Me.pnlFichasVentana.Show()
            ObtenerFichas().BotonModificando(1) = False
            ObtenerFichas().BotonCargado(1) = False
            CargarFicha(1)
        Else
            ' For an existing document: logs a modification, hides save and reloads tab 1 from the
            ' database.
            Connection.GuardarBitacora(dcTipoObjeto.PedidoProgramado, Indice, IndiceCliente, "", Empresa, grTipoBitacora.Modificar)
            MostrarGuardar(False)
            ObtenerFichas().BotonModificando(1) = False
            ObtenerFichas().BotonCargado(1) = False
            CargarFicha(1)
        End If

        DisposeTrackersNamed(StringDecoder.GetString(-943574490))

        ' Closes when GuardarCalendario reported pending workflow steps; the base Guardar result
        ' is still returned afterwards.
        If Me.ModificadoVar = 1 Then
            Me.Close()
        End If

        Return MyBase.Guardar

    End Function
    ''' <summary>
    ''' Validates a tab only when it is being modified; an untouched tab passes. CancelarSolicitud
    ''' reuses this check by setting the modifying flag itself.
    ''' </summary>
    Private Function GuardarGeneral(ByVal indiceBoton As Long) As Boolean
        Dim ValidacionBoton As ValidacionCampo

        If ObtenerFichas().BotonModificando(indiceBoton) = False Then Return True

        Select Case indiceBoton
            Case 1
                ' A failing field switches to the tab that holds it, shows the system message for
                ' its error code and focuses the field.
                ValidacionBoton = Connection.ValidarCamposVentana(Me, Campos, "Documento", False)
                If ValidacionBoton.Valido = False Then
                    ObtenerFichas().BotonSeleccionado(False, False) = ValidacionBoton.IndiceContenido
                    MsgBox(Variables.MostrarSistema(StringDecoder.GetString(-943667312), CInt(ValidacionBoton.MensajeError)), MsgBoxStyle.Information, StringDecoder.GetString(-943712925))
                    Functions.DarFoco(ValidacionBoton.Objeto, True)
                    Return False
                End If

                ' A coverage key of 0 is rejected with message 3; otherwise a query by this
                ' document's key is checked, and a count above 0 gives the same message.
                If CLng(Me.btnAprobacion.Tag) = 0 Then
                    MsgBox(Languages.MensajePantallaReferencia(Me.Nombre, StringDecoder.GetString(-943717423), 3, ""), MsgBoxStyle.Information, StringDecoder.GetString(-943712925))
                    Return False
                Else
                    Using dt As DataTable = Connection.Consultar(StringDecoder.GetString(-943514446) & Indice & StringDecoder.GetString(-943513772), True)
                        If CLng(dt.Rows(0).Item(StringDecoder.GetString(-943711212))) > 0 Then
                            MsgBox(Languages.MensajePantallaReferencia(Me.Nombre, StringDecoder.GetString(-943717423), 3, ""), MsgBoxStyle.Information, StringDecoder.GetString(-943712925))
                            Return False
                        End If
                    End Using
                End If

        End Select

        Return True

    End Function
    ''' <summary>
    ''' Writes the document row, and for a new document also its payment detail, the source-document
    ''' update and the workflow step. Returns True without writing when tab 1 is not being modified.
    ''' </summary>
    Private Function GuardarComplementos(ByVal indiceBoton As Long) As Boolean
        Dim row As DataRow

        If ObtenerFichas().BotonModificando(indiceBoton) = False Then Return True

        Select Case indiceBoton
            Case 1
                Connection.HoraServidor()

                ' New documents only: takes the next automatic folio and tries to register it.
                ' When registration fails, the failure statement and then the opening statement
                ' run again, so the retry starts afresh with the next folio. The loop ends on
                ' success, or with False when MostrarFolioAutomatico fails.
                Do
                    If Nuevo = False Then Exit Do

                    If Me.ocxFolioDocumento.MostrarFolioAutomatico(True, "", "") = False Then Return False
                    If Connection.GuardarCodigoEntidad(dcTipoObjeto.PedidoProgramado, Empresa, Me.ocxFolioDocumento.Serie, Me.ocxFolioDocumento.Folio) = True Then
                        Exit Do
                    Else
                        Connection.Ejecutar(StringDecoder.GetString(-943712770), False)
                        Connection.Ejecutar(StringDecoder.GetString(-943703920), False)
                    End If
                Loop

                ' The query by Indice is opened for writing under the name later passed to
                ' Connection.Guardar. A new document adds a row with defaults; an existing one
                ' edits the first row.
                Using dt As DataTable = Connection.Consultar(StringDecoder.GetString(-943514595) & Indice, StringDecoder.GetString(-943681577), True, True)
                    If Nuevo = True Then
                        row = dt.NewRow
                        dt.Rows.Add(row)

                        Connection.ValoresPredeterminados(dt, row)
                        row(StringDecoder.GetString(-943717296)) = Empresa  'Empresa
                        row(StringDecoder.GetString(-943716875)) = Me.IndiceCliente
                        row(StringDecoder.GetString(-943715989)) = Me.ocxFolioDocumento.Serie  'Serie
                        row(StringDecoder.GetString(-943715995)) = Me.ocxFolioDocumento.Folio  'Número Serie

                        row(StringDecoder.GetString(-943656578)) = LicenseManager.CurrentUser.ID
                        row(StringDecoder.GetString(-943715327)) = LicenseManager.CurrentUser.Nombre

                        ' With a workflow line the new document starts as Autorizado with the flag
                        ' column set to 1; without one it starts as SurtidoParcial with 0.
                        If LineaFlujoTrabajo Is Nothing = False Then
                            Me.dcEstadoDocumentoVar = dcEstadoDocumento.Autorizado
                            row(StringDecoder.GetString(-943715876)) = 1
                        Else
                            Me.dcEstadoDocumentoVar = dcEstadoDocumento.SurtidoParcial
                            row(StringDecoder.GetString(-943715876)) = 0
                        End If

                        Me.ocxFolioDocumento.EstadoDocumento(Me.dcEstadoDocumentoVar, Date.MinValue)
                        row(StringDecoder.GetString(-943703114)) = Me.dcEstadoDocumentoVar
                        row(StringDecoder.GetString(-943689321)) = Me.IndiceDocumentoAnterior
                        row(StringDecoder.GetString(-943716319)) = Me.TipoObjeto_Pendiente
                    Else
                        row = dt.Rows(0)
                    End If

                    ' Each date is stored three ways: the full value, the date alone, and the text
                    ' from FormatDateText.
                    row(StringDecoder.GetString(-943714845)) = CDate(Me.btnVigencia.Tag) 'Vigencia Desde
                    row(StringDecoder.GetString(-943717442)) = CDate(row.Item(StringDecoder.GetString(-943714845))).Date
                    row(StringDecoder.GetString(-943714819)) = FormatDateText(row.Item(StringDecoder.GetString(-943714845)))

                    row(StringDecoder.GetString(-943706937)) = CDate(Me.btnVencimiento.Tag) 'Vencimiento Hasta
                    row(StringDecoder.GetString(-943716328)) = CDate(row.Item(StringDecoder.GetString(-943706937))).Date
                    row(StringDecoder.GetString(-943704759)) = FormatDateText(row.Item(StringDecoder.GetString(-943706937)))

                    row(StringDecoder.GetString(-943703066)) = Me.ocxPersonal.IndicePersonal
                    row(StringDecoder.GetString(-943700673)) = CLng(Me.btnAprobacion.Tag)

                    Connection.GuardarCamposVentana(Me, Campos, dt, "Documento", False)

                    ' The key column is read only after Connection.Guardar, so a new document gets
                    ' its Indice here, before the observations, the detail rows and the workflow
                    ' step use it.
                    Connection.Guardar(StringDecoder.GetString(-943681577), True)
                    Me.Indice = row(StringDecoder.GetString(-943717056))

                    'Observaciones
                    Connection.GuardarObservaciones(dcTipoObjeto.PedidoProgramado, Me.Indice, Me.txtObservaciones.Text)

                    row = Nothing
                End Using

                ' A new document writes its credit detail first; a failure there returns False, so
                ' Guardar runs its failure statement. Then the source document is updated with the
                ' Autorizado state, and the workflow step is recorded.
                If Nuevo = True Then
                    If GuardarDetalleDocumento() = False Then Return False
                    'Actualizar documento origen
                    Connection.Ejecutar(StringDecoder.GetString(-943590437) & dcEstadoDocumento.Autorizado & StringDecoder.GetString(-943703865) & Me.IndiceDocumentoAnterior & StringDecoder.GetString(-943703518), False)

                    GuardarCalendario()
                Else
                    ' An existing document rewrites only the related rows whose flag column is 1:
                    ' coverage and both dates in three forms. A separate statement per row sends
                    ' the same dates in MySQL format, keyed by that row's key.
                    Using dt As DataTable = Connection.Consultar(StringDecoder.GetString(-943513687) & Indice & StringDecoder.GetString(-943660867), StringDecoder.GetString(-943681577), True, True)
                        For Each dr As DataRow In dt.Rows
                            If CByte(dr(StringDecoder.GetString(-943696601))) = 1 Then
                                dr(StringDecoder.GetString(-943662848)) = CLng(Me.btnAprobacion.Tag)
                                dr(StringDecoder.GetString(-943715989)) = CDate(Me.btnVigencia.Tag)
                                dr(StringDecoder.GetString(-943718184)) = CDate(dr(StringDecoder.GetString(-943715989))).Date
                                dr(StringDecoder.GetString(-943714849)) = FormatDateText(dr(StringDecoder.GetString(-943715989)))
                                dr(StringDecoder.GetString(-943714839)) = CDate(Me.btnVencimiento.Tag)
                                dr(StringDecoder.GetString(-943714845)) = CDate(dr(StringDecoder.GetString(-943714839))).Date
                                dr(StringDecoder.GetString(-943717442)) = FormatDateText(dr(StringDecoder.GetString(-943714839)))

                                Connection.Ejecutar(StringDecoder.GetString(-943513643) & Functions.FechaHoraMySQL(CDate(Me.btnVigencia.Tag), True) & StringDecoder.GetString(-943513616) & Functions.FechaMySQL(CDate(Me.btnVigencia.Tag), True) & StringDecoder.GetString(-943514111) & Functions.FechaHoraMySQL(CDate(Me.btnVencimiento.Tag), True) & StringDecoder.GetString(-943514082) & Functions.FechaMySQL(CDate(Me.btnVencimiento.Tag), True) & StringDecoder.GetString(-943666234) & CLng(dr(StringDecoder.GetString(-943717056))), False)
                            End If
                        Next
                        Connection.Guardar(StringDecoder.GetString(-943681577), True)
                    End Using
                End If

        End Select

        Return True

    End Function
    ''' <summary>
    ''' Builds the credit plan for a new document from the payment form of its source document. Rows
    ''' are written only when the payment form's TipoCredito is 3: one credit row, one event row,
    ''' and one row per installment with its due date. Any other credit type writes nothing and
    ''' returns True.
    ''' </summary>
    Private Function GuardarDetalleDocumento() As Boolean
        Dim mForma As New ocxFormaPago
        Dim row As DataRow
        Dim IndiceRegistroCredito As Long
        Dim IndiceRegistroEvento As Long
        Dim ValorCredito As Decimal
        Dim ValorParcialidad As Decimal
        Dim ValorPrimerPago As Decimal
        Dim Parcialidades As Integer
        Dim fPaso As Date
        Dim fActual As Date
        Dim Personal As Long
        Dim SaldoPendiente As Decimal = 0

        fActual = Connection.HoraServidor

        mForma.Iniciar(Connection, My.Application.Info, Empresa, dcTipoObjeto.Cliente, Nothing)

        ' Without a source document, the payment form keeps its initial state, the pending balance
        ' stays 0 and the personnel key stays 0.
        If Me.IndiceDocumentoAnterior > 0 Then
            Using dt As DataTable = Connection.Consultar(StringDecoder.GetString(-943514065) & Me.IndiceDocumentoAnterior, True)
                Dim dr1 As DataRow
                dr1 = dt.Rows(0)
                mForma.IndiceFormaPago = dr1(StringDecoder.GetString(-943685348))
                SaldoPendiente = dr1(StringDecoder.GetString(-943714825))
                Personal = dr1(StringDecoder.GetString(-943703060))
                dr1 = Nothing
            End Using
        End If

        ' The credit row copies the client, this document's key, the coverage and both dates; its
        ' key is read back after saving so the event and installment rows can point to it.
        If mForma.TipoCredito = 3 Then
            Using dtCon As DataTable = Connection.Consultar(StringDecoder.GetString(-943514018), StringDecoder.GetString(-943681577), True, True)
                row = dtCon.NewRow
                dtCon.Rows.Add(row)

                Connection.ValoresPredeterminados(dtCon, row)

                row(StringDecoder.GetString(-943717296)) = Empresa 'Empresa
                row(StringDecoder.GetString(-943716875)) = Me.IndiceCliente
                row(StringDecoder.GetString(-943700982)) = Indice
                row(StringDecoder.GetString(-943662848)) = CLng(Me.btnAprobacion.Tag)
                row(StringDecoder.GetString(-943715989)) = CDate(Me.btnVigencia.Tag) 'Vigencia Desde
                row(StringDecoder.GetString(-943718184)) = CDate(row.Item(StringDecoder.GetString(-943715989))).Date
                row(StringDecoder.GetString(-943714849)) = FormatDateText(row.Item(StringDecoder.GetString(-943715989)))

                row(StringDecoder.GetString(-943714839)) = CDate(Me.btnVencimiento.Tag) 'Vencimiento Hasta
                row(StringDecoder.GetString(-943714845)) = CDate(row.Item(StringDecoder.GetString(-943714839))).Date
                row(StringDecoder.GetString(-943717442)) = FormatDateText(row.Item(StringDecoder.GetString(-943714839)))

                row(StringDecoder.GetString(-943715327)) = Me.ocxFolioDocumento.SerieFolio 'Descripcion
                row(StringDecoder.GetString(-943696601)) = 1
                Connection.Guardar(StringDecoder.GetString(-943681577), True)
                IndiceRegistroCredito = row(StringDecoder.GetString(-943717056))
            End Using

            ValorCredito = 0
            Using dtDocumentoObtenido As DataTable = Connection.Consultar(StringDecoder.GetString(-943513996) & Me.IndiceDocumentoAnterior, True)
                Dim filas As DataRow() = dtDocumentoObtenido.Select(StringDecoder.GetString(-943513911))
                If filas.Length > 0 Then
                    ValorCredito = filas(0).Item(StringDecoder.GetString(-943714825))

                End If
            End Using
            Parcialidades = mForma.TotalParcialidades

            ValorPrimerPago = mForma.ValorAnticipo(SaldoPendiente)
            ' The installment amount comes from the payment form, applied to the pending balance;
            ' it is rounded to 6 decimals when stored.
            ValorParcialidad = mForma.ValorParcialidad(SaldoPendiente, 0)

            ' The event row is linked to the credit row. It records the period type and value, the
            ' amount, today's day of the month, installment number 1, personnel, payment form and
            ' the advance-payment flag as 1 or 0.
            Using dtDocumentoObtenido As DataTable = Connection.Consultar(StringDecoder.GetString(-943513913), StringDecoder.GetString(-943681577), True, True)
                row = dtDocumentoObtenido.NewRow
                dtDocumentoObtenido.Rows.Add(row)

                Connection.ValoresPredeterminados(dtDocumentoObtenido, row)

                row(StringDecoder.GetString(-943717296)) = IndiceRegistroCredito
                row(StringDecoder.GetString(-943717029)) = srTipoEvento.Parcialidad  'Tipo Evento
                row(StringDecoder.GetString(-943716409)) = mForma.TipoPeriodo
                row(StringDecoder.GetString(-943717850)) = mForma.ValorPeriodo
                row(StringDecoder.GetString(-943715989)) = Decimal.Round(ValorParcialidad, 6) 'Importe
                row(StringDecoder.GetString(-943717442)) = fActual.Day
                row(StringDecoder.GetString(-943714819)) = 1 'Parcialidad Numero
                row(StringDecoder.GetString(-943714825)) = Variables.MostrarTipoEvento(3)
                row(StringDecoder.GetString(-943513859)) = Personal
                row(StringDecoder.GetString(-943685348)) = mForma.IndiceFormaPago
                row(StringDecoder.GetString(-943706937)) = CByte(IIf(mForma.PagoAnticipado, 1, 0))
                row(StringDecoder.GetString(-943654200)) = Personal
                row(StringDecoder.GetString(-943700943)) = StringDecoder.GetString(-943708610)
                row(StringDecoder.GetString(-943696601)) = 1

                Connection.Guardar(StringDecoder.GetString(-943681577), True)
                IndiceRegistroEvento = row(StringDecoder.GetString(-943717056))
            End Using

            'Crear eventos
            Functions.IniciarProgreso(1, True, Parcialidades, Me)

            ' The start keeps today's date and drops the time. With advance payment the loop
            ' condition fails at once, so the start stays today; otherwise it moves forward by
            ' whole periods until it is past today.
            fPaso = fActual
            fPaso = New Date(fPaso.Year, fPaso.Month, fActual.Day)
            Do While (fPaso.Date < fActual.Date And mForma.PagoAnticipado = True) Or (fPaso.Date <= fActual.Date And mForma.PagoAnticipado = False)
                If mForma.TipoPeriodo = grTipoPeriodo.Dias Then
                    fPaso = DateAdd(DateInterval.Day, mForma.ValorPeriodo, fPaso)
                End If
                If mForma.TipoPeriodo = grTipoPeriodo.Semanas Then
                    fPaso = DateAdd(DateInterval.WeekOfYear, 1, fPaso)
                End If
                If mForma.TipoPeriodo = grTipoPeriodo.Quincenas Then
                    fPaso = DateAdd(DateInterval.Month, 1, fPaso)
                    fPaso = DateAdd(DateInterval.Day, (mForma.ValorPeriodo Mod 2) * 15, fPaso)
                End If
                If mForma.TipoPeriodo = grTipoPeriodo.Meses Then
                    fPaso = DateAdd(DateInterval.Month, mForma.ValorPeriodo, fPaso)
                End If
            Loop

            ' Each pass moves the progress bar. With advance payment the installment is saved at
            ' the current date and the date is moved on afterwards. Example: monthly with value 1,
            ' three installments, starting on the 10th give the 10th of this month and of the next
            ' two. Without advance payment the date is moved on before saving.
            For iPaso As Integer = 1 To Parcialidades
                Functions.Avanzar()

                If mForma.PagoAnticipado = True Then
                    If GuardarDocumentoPagoEvento(fPaso, IndiceRegistroEvento, IndiceRegistroCredito, iPaso) = False Then Return False
                End If

                Select Case mForma.TipoPeriodo
                    Case grTipoPeriodo.Dias
                        fPaso = DateAdd(DateInterval.Day, mForma.ValorPeriodo, fPaso)
                    Case grTipoPeriodo.Semanas
                        fPaso = DateAdd(DateInterval.WeekOfYear, 1, fPaso)
                    Case grTipoPeriodo.Quincenas
                        fPaso = DateAdd(DateInterval.Month, 0.5, fPaso)
                        fPaso = DateAdd(DateInterval.Day, 15, fPaso)
                    Case grTipoPeriodo.Meses
                        fPaso = DateAdd(DateInterval.Month, mForma.ValorPeriodo, fPaso)
                End Select

                If mForma.PagoAnticipado = False Then
                    If GuardarDocumentoPagoEvento(fPaso, IndiceRegistroEvento, IndiceRegistroCredito, iPaso) = False Then Return False
                End If
            Next
            Functions.TerminarProgreso()

        End If
        mForma.Dispose()
        Return True
    End Function
    ''' <summary>
    ''' Adds one installment row, linked to the credit and event rows, holding the installment
    ''' number and its due date as the full value, the date alone and text. Execution that reaches
    ''' the end returns True.
    ''' </summary>
    Private Function GuardarDocumentoPagoEvento(ByVal mFechaPagoOriginal As Date, ByVal IndiceRegistroEvento As Long, ByVal IndiceRegistroCredito As Long, ByVal Parcialidad As Integer) As Boolean
        Dim dr As DataRow

        Using dtDocumentoObtenido As DataTable = Connection.Consultar(StringDecoder.GetString(-943513865) & Me.Indice, StringDecoder.GetString(-943681577), True, True)
            dr = dtDocumentoObtenido.NewRow
            dtDocumentoObtenido.Rows.Add(dr)
            Connection.ValoresPredeterminados(dtDocumentoObtenido, dr)

            dr(StringDecoder.GetString(-943717296)) = Empresa   'Empresa
            dr(StringDecoder.GetString(-943717029)) = srTipoEvento.Parcialidad
            dr(StringDecoder.GetString(-943700982)) = IndiceRegistroCredito
            dr(StringDecoder.GetString(-943718184)) = mFechaPagoOriginal
            dr(StringDecoder.GetString(-943714849)) = mFechaPagoOriginal.Date
            dr(StringDecoder.GetString(-943714839)) = FormatDateText(mFechaPagoOriginal)
            dr(StringDecoder.GetString(-943513859)) = IndiceRegistroEvento
            dr(StringDecoder.GetString(-943715301)) = Parcialidad

            Connection.Guardar(StringDecoder.GetString(-943681577), True)
            Dim IndiceRegistroEventoDetalle As Long = dr(StringDecoder.GetString(-943717056))
        End Using


        Return True

    End Function
    ''' <summary>
    ''' Edits on tab 1 are thrown away by clearing its loaded flag and reloading it: an existing
    ''' document reloads from the database, and a new one goes back to its defaults.
    ''' </summary>
    Protected Overrides Sub Cancelar()

        If ObtenerFichas().BotonModificando(1) = True Then
            ObtenerFichas().BotonCargado(1) = False
            CargarFicha(1)
        End If
        MostrarGuardar(False)

    End Sub
    Private Sub accGeneral_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.accBoton.Hide()
    End Sub
    Protected Overrides Sub BorrarPrincipal()

        MyBase.BorrarPrincipal()

    End Sub
    Private Sub accBoton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles accBoton.Click
        Me.accBoton.Hide()
    End Sub
    ''' <summary>
    ''' Returned as the key for tab buttons and for the screen message references used in validation
    ''' and confirmations.
    ''' </summary>
    Public Overrides ReadOnly Property Nombre() As String
        Get
            Return "frm_srContrato"
        End Get
    End Property
    ''' <summary>
    ''' Coverage is chosen through SeleccionGeneral with Seleccionados_btnAprobacion as the
    ''' callback. Each date opens a picker; pnlVigencia.Tag records which button asked, so the
    ''' shared Seleccionados_Fecha callback knows which date to set.
    ''' </summary>
    Private Sub Click_Personal(ByVal Boton As String)
        Select Case Boton
            Case "btnAprobacion"
                General.SeleccionGeneral(AddressOf GeneralHabilitado, tsgTipoSeleccion.Cobertura, Empresa, 0, Me.btnAprobacion.Tag, AddressOf Seleccionados_btnAprobacion, True, 1, "", Nothing, 0, False, "", Variables.MostrarTipoObjeto(dcTipoObjeto.Cobertura), Me, Nothing, False)

            Case "btnVigencia"
                Me.pnlVigencia.Tag = Boton
                Using Configuracion As New frmSeleccionarFechaHora
                    With Configuracion
                        AddHandler .Seleccionados, AddressOf Seleccionados_Fecha
                        .Fecha = Me.btnVigencia.Tag
                        .Cargar(Nothing, System.DateTime.MaxValue, True, 0, False)
                        Functions.CentrarForma(Me, Configuracion)
                        .ShowInTaskbar = False
                        .Show(Me)
                        GeneralHabilitado(False)

                        ' The picker is shown without blocking, so this loop waits for it while
                        ' pumping messages, and the picker's Seleccionados event can run. The rest
                        ' of the window stays disabled until it closes, and the handler is removed
                        ' before Using disposes the picker.
                        Do While .Abierto = True
                            Application.DoEvents()
                            System.Threading.Thread.Sleep(PollIntervalMs)
                        Loop

                        GeneralHabilitado(True)
                        RemoveHandler .Seleccionados, AddressOf Seleccionados_Fecha
                    End With
                End Using

            Case "btnVencimiento"
                Me.pnlVigencia.Tag = Boton
                Using Configuracion As New frmSeleccionarFechaHora
                    With Configuracion
                        AddHandler .Seleccionados, AddressOf Seleccionados_Fecha
                        .Fecha = Me.btnVencimiento.Tag
                        ' The expiry picker gets the start date as its first argument, the same
                        ' Tag value that Seleccionados_Fecha works with.
                        .Cargar(Me.btnVigencia.Tag, System.DateTime.MaxValue, True, 0, False)
                        Functions.CentrarForma(Me, Configuracion)
                        .Show(Me.FindForm)
                        GeneralHabilitado(False)

                        Do While .Abierto = True
                            Application.DoEvents()
                            System.Threading.Thread.Sleep(PollIntervalMs)
                        Loop

                        GeneralHabilitado(True)
                        RemoveHandler .Seleccionados, AddressOf Seleccionados_Fecha
                    End With
                End Using

        End Select

    End Sub
    ''' <summary>
    ''' An empty selection changes nothing. For FichaERP 1 the first selected item's key goes into
    ''' the Tag and its first column into the text. Tab 1 is marked modifying for any non-empty
    ''' selection.
    ''' </summary>
    Private Sub Seleccionados_btnAprobacion(ByVal IndiceCampo As Long, ByVal FichaERP As Integer, ByVal mColeccion As Collection, ByRef Cancelar As Boolean)
        If mColeccion.Count = 0 Then Exit Sub
        Dim dc As celValores = mColeccion.Item(1)
        Select Case FichaERP
            Case 1
                Me.btnAprobacion.Tag = dc.Indice
                Me.btnAprobacion.Text = dc.ColN(1)
                Me.ocxPersonal.DarFoco(False)

        End Select

        ObtenerFichas().BotonModificando(1) = True
    End Sub
    ''' <summary>
    ''' A cancelled picker changes nothing. A new start date that is later than the current expiry
    ''' pulls the expiry up to it: an expiry on the 5th and a start chosen on the 10th both end up
    ''' on the 10th. The duration text is then recalculated in days and tab 1 is marked modifying.
    ''' </summary>
    Private Sub Seleccionados_Fecha(ByVal mFecha As Date, ByVal Cancelar As Boolean, ByVal Accion As Integer)
        If Cancelar = True Then Exit Sub
        Dim sCmp As String = Me.pnlVigencia.Tag

        If sCmp = "btnVigencia" Then
            If CDate(Me.btnVencimiento.Tag).Date < mFecha.Date Then
                Me.btnVencimiento.Tag = mFecha
                Me.btnVencimiento.Text = Functions.Formato(mFecha, tvTipoCampo.FechaHora, 0, True, False)
            End If
            Me.btnVigencia.Tag = mFecha
            Me.btnVigencia.Text = Functions.Formato(mFecha, tvTipoCampo.FechaHora, 0, True, False)

        ElseIf sCmp = "btnVencimiento" Then
            Me.btnVencimiento.Tag = mFecha
            Me.btnVencimiento.Text = Functions.Formato(mFecha, tvTipoCampo.FechaHora, 0, True, False)

        End If

        ObtenerFichas().BotonModificando(1) = True
        Me.txtDuracion.Text = Functions.MostrarTiempo(Me.btnVigencia.Tag, Me.btnVencimiento.Tag, grTipoTiempo.Dias)

    End Sub
    ''' <summary>
    ''' These buttons respond only while save is visible, that is, during an edit. The button's
    ''' control name is passed on, so it must match the case labels in Click_Personal.
    ''' </summary>
    Private Sub accBotones_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnVencimiento.Click _
    , btnVigencia.Click _
    , btnAprobacion.Click
        If Me.GuardarVisible = False Then Exit Sub
        Click_Personal(CType(sender, Button).Name)
    End Sub
    Protected Overrides Sub Texto_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Whether the user typed in the box is read before the base handler runs.
        Dim DuracionEditada As Boolean = CType(sender, TextBox).Modified
        MyBase.Texto_LostFocus(sender, e)
        With CType(sender, TextBox)
            Select Case .Name
                Case "txtDuracion"
                    If DuracionEditada Then ModificarVigencia()
                    ' The rewritten day count is not the user's entry.
                    .Modified = False

            End Select
        End With

    End Sub
    ''' <summary>
    ''' The typed duration is taken as a number of months: the expiry becomes the start date plus
    ''' that many months, minus one day, and the box is then rewritten as a span in days. Example: a
    ''' start on the 15th and 12 typed gives the 14th one year later. Zero or a negative number
    ''' changes nothing.
    ''' </summary>
    Private Sub ModificarVigencia()
        Dim Total As Integer = Functions.FormatoValor(Me.txtDuracion, tvTipoCampo.Cantidad, 0)

        If Total > 0 Then
            Me.btnVencimiento.Tag = DateAdd(DateInterval.Day, -1, DateAdd(DateInterval.Month, Total, CDate(Me.btnVigencia.Tag).Date))
            Me.btnVencimiento.Text = Functions.Formato(Me.btnVencimiento.Tag, tvTipoCampo.FechaHora, 0, True, False)
            Me.txtDuracion.Text = Functions.MostrarTiempo(Me.btnVigencia.Tag, Me.btnVencimiento.Tag, grTipoTiempo.Dias)
        End If

    End Sub
    ''' <summary>
    ''' The value returned by the base decides visibility. While save is shown, the buttons routed
    ''' to CancelarSolicitud and Cancelar_Click are hidden, along with the one hidden with them
    ''' after a cancellation, and so are the tab panel buttons; the personnel control gets the same
    ''' state.
    ''' </summary>
    Protected Overrides Function MostrarGuardar(ByVal Valor As Boolean) As Boolean
        Valor = MyBase.MostrarGuardar(Valor)
        Functions.BotonVisible(Me.acbBarra, StringDecoder.GetString(-943514271), Not Valor, False)
        Functions.BotonVisible(Me.acbBarra, StringDecoder.GetString(-943683305), Not Valor, False)
        Functions.BotonVisible(Me.acbBarra, StringDecoder.GetString(-943683265), Not Valor, False)

        Me.pnlFichasVentana.SetButtonsVisible(Not Valor)

        Me.ocxPersonal.MostrarGuardar(Valor)
        Return Valor
    End Function
    ''' <summary>
    ''' Opens the client's form by name for IndiceCliente.
    ''' </summary>
    Private Sub VerCliente()
        Dim FichaCliente As frmDatos

        FichaCliente = _
        OpenFormByName(StringDecoder.GetString(-943669383), Empresa, _
                                                IndiceCliente, _
                                                2, _
                                                0, 0, 0, dcTipoObjeto.Ninguno, Nothing, Nothing, Nothing, Nothing, _
                                                False, _
                                                0, _
                                                0, _
                                                0)
    End Sub
    ''' <summary>
    ''' Clicks that arrive after the form is disposed are ignored. The base handler runs first, then
    ''' the button key picks this form's own action.
    ''' </summary>
    Protected Overrides Sub BotonClick(ByVal mNombre As String, ByVal IndiceContenido As Long)
        If IsDisposed = True Then Exit Sub

        MyBase.BotonClick(mNombre, IndiceContenido)
        Select Case mNombre
            Case StringDecoder.GetString(-943663910)
                VerCliente()

            Case StringDecoder.GetString(-943683305)
                Cancelar_Click()

            Case StringDecoder.GetString(-943514271)
                CancelarSolicitud()

            Case StringDecoder.GetString(-943681795)
                PosponerActividad(LineaFlujoTrabajo)

            Case StringDecoder.GetString(-943666198)
                NotaMensajeActividad(LineaFlujoTrabajo, acTipoActividad.Mensaje, dcTipoObjeto.Ninguno, 0, "")

            Case StringDecoder.GetString(-943666178)
                NotaMensajeActividad(LineaFlujoTrabajo, acTipoActividad.Nota, dcTipoObjeto.Ninguno, 0, "")

            Case StringDecoder.GetString(-943711057)
                AbrirFlujoTrabajo(LineaFlujoTrabajo)

            Case StringDecoder.GetString(-943663356)
                MostrarVentana(False)

            Case StringDecoder.GetString(-943668181)
                AbrirDocumentacion(LineaFlujoTrabajo, dcTipoObjeto.PedidoProgramado, dcTipoObjeto.Contrato)

        End Select

    End Sub
    ''' <summary>
    ''' Records this document as a workflow step. Without a workflow line nothing happens, and when
    ''' the line has no process only the folio control's step display is refreshed.
    ''' </summary>
    Private Sub GuardarCalendario()
        If LineaFlujoTrabajo Is Nothing Then Exit Sub

        If LineaFlujoTrabajo.SinProceso = False Then
            Dim fPaso As Date

            fPaso = Connection.HoraServidor

            If Nuevo = True Then
                'Sólo si se está avanzando a otro documento, se tiene que cerrar el paso con ese proceso
                If LineaFlujoTrabajo.IndiceRegistroAnterior > 0 Then
                    ' The previous line is built from the start-document model index before that
                    ' index is set to 0 below; that order lets the earlier processes be closed as
                    ' Referenciar.
                    Dim cLineaAnterior As New clsLineaFlujoTrabajo(LineaFlujoTrabajo.IndiceProcesoLineaFlujoTrabajoInicioDocumentoModelo, Connection)
                    cLineaAnterior.DesactivarProcesosAnteriores(flEstadoPaso.Referenciar)
                    cLineaAnterior.Dispose()
                    cLineaAnterior = Nothing
                End If

                LineaFlujoTrabajo.IndiceProcesoLineaFlujoTrabajoInicioDocumentoModelo = 0

                'Guardo paso del nuevo documento en FlujoTrabajoPasos que se desprende de la línea de flujo existente
                LineaFlujoTrabajo.IndiceCliente = IndiceCliente

                LineaFlujoTrabajo.IndiceDocumentoModelo = Me.Indice

                ' The step is saved with the Seleccionar state and the series plus folio as its
                ' text. Afterwards the line index is written against this document and the process
                ' is advanced. ModificadoVar = 1 makes Guardar close the window.
                LineaFlujoTrabajo.GuardarPaso(Me.Indice, fPaso, LicenseManager.CurrentUser.ID _
                                               , flEstadoPaso.Seleccionar _
                                               , 1, Me.ocxFolioDocumento.Serie & Me.ocxFolioDocumento.Folio _
                                               , False, False, 0 _
                                               , False, False, True)


                Connection.Ejecutar(StringDecoder.GetString(-943515341) & LineaFlujoTrabajo.IndiceLineaFlujoTrabajo & StringDecoder.GetString(-943703865) & Me.Indice & StringDecoder.GetString(-943703518), False)

                'Avanzamos el Proceso para que deje de estar como proceso anterior y cuadre con el flujo de trabajo original
                LineaFlujoTrabajo.AvanzarProceso(True, fPaso, False, 0, False, False)
                Me.ModificadoVar = 1
            Else
                ' This branch saves the step, runs a statement with the Cancelar step state for
                ' this document, and marks the document Surtido. The window closes only when
                ' advancing the process does not report Completado.
                LineaFlujoTrabajo.GuardarPaso(Me.Indice, fPaso, LicenseManager.CurrentUser.ID _
                                               , flEstadoPaso.Seleccionar _
                                               , 1, Me.ocxFolioDocumento.Serie & Me.ocxFolioDocumento.Folio _
                                               , False, False, 0 _
                                               , False, False, True)

                'Avanzamos el Proceso para que deje de estar como proceso anterior y cuadre con el flujo de trabajo original
                Connection.Ejecutar(StringDecoder.GetString(-943515298) & flEstadoPaso.Cancelar & StringDecoder.GetString(-943703865) & Me.Indice & StringDecoder.GetString(-943703518), False)
                Me.dcEstadoDocumentoVar = dcEstadoDocumento.Surtido
                Me.ocxFolioDocumento.EstadoDocumento(dcEstadoDocumento.Surtido, Date.MinValue)
                If LineaFlujoTrabajo.AvanzarProceso(True, fPaso, False, 0, False, False) <> flAvance.Completado Then
                    Me.ModificadoVar = 1
                Else
                    Me.ModificadoVar = 0
                End If

            End If
        End If
        Me.ocxFolioDocumento.EstadoPaso(LineaFlujoTrabajo)

    End Sub
    ''' <summary>
    ''' The confirmation defaults to No. The cancellation form is shown without blocking and is
    ''' polled like the date pickers. When it reports Cancelado as False, the document becomes
    ''' Cancelado, both cancel buttons are hidden, and Guardado is called with -1.
    ''' </summary>
    Private Sub Cancelar_Click()

        If MsgBox(Languages.MensajePantallaReferencia(Me.Nombre, StringDecoder.GetString(-943717423), 1, ""), MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2 + MsgBoxStyle.YesNo, StringDecoder.GetString(-943712925)) = MsgBoxResult.No Then Exit Sub

        Using CancelarDocumento As New frm_flCancelarDocumento
            With CancelarDocumento
                .Cargar(Empresa, Indice, dcTipoObjeto.PedidoProgramado, LineaFlujoTrabajo, False, False)
                Functions.CentrarForma(Me, CancelarDocumento)
                .ShowInTaskbar = False
                .Show(Me)
                GeneralHabilitado(False)

                Do While .Abierto = True
                    Application.DoEvents()
                    System.Threading.Thread.Sleep(PollIntervalMs)
                Loop

                GeneralHabilitado(True)

                If .Cancelado = False Then
                    Me.ocxFolioDocumento.EstadoDocumento(dcEstadoDocumento.Cancelado, Date.MinValue)
                    Me.ocxFolioDocumento.EstadoPaso(LineaFlujoTrabajo)
                    Me.dcEstadoDocumentoVar = dcEstadoDocumento.Cancelado
                    'quitar botón cancelar
                    Functions.BotonVisible(Me.acbBarra, StringDecoder.GetString(-943683305), False, True)
                    Functions.BotonVisible(Me.acbBarra, StringDecoder.GetString(-943683265), False, True)
                    Guardado(-1, False)
                End If
            End With
        End Using

    End Sub
    ''' <summary>
    ''' No edit is allowed on a cancelled document, or on an existing one whose edit button was
    ''' hidden for lack of permission. Tab 1 is marked modifying before the base starts the edit.
    ''' </summary>
    Protected Overrides Sub Modificar(ByVal IndiceContenido As Long)
        'Si está cancelado, no
        If Me.dcEstadoDocumentoVar = dcEstadoDocumento.Cancelado Then Exit Sub
        If Me.acbBarra.Items(StringDecoder.GetString(-943684645)).Visible = False And Nuevo = False Then Exit Sub
        ObtenerFichas().BotonModificando(1) = True
        MyBase.Modificar(IndiceContenido)
    End Sub
    ''' <summary>
    ''' Requires a workflow line. The modifying flag is set only so that GuardarGeneral validates
    ''' tab 1, and it is cleared again on both outcomes. After a Yes, another form opens with the
    ''' client, this document, its type and its workflow line; then the session is reset and this
    ''' window closes.
    ''' </summary>
    Private Sub CancelarSolicitud()
        If LineaFlujoTrabajo Is Nothing Then Exit Sub

        ObtenerFichas().BotonModificando(1) = True
        If GuardarGeneral(1) = False Then
            ObtenerFichas().BotonModificando(1) = False
            Exit Sub
        Else
            ObtenerFichas().BotonModificando(1) = False
            LastMsgBoxResult = MsgBox(Languages.MensajePantallaReferencia(Me.Nombre, StringDecoder.GetString(-943717423), 4, ""), MsgBoxStyle.Question + MsgBoxStyle.YesNo, StringDecoder.GetString(-943712925))
            If LastMsgBoxResult = MsgBoxResult.No Then Exit Sub

            OpenFormInstance(IndiceCliente, StringDecoder.GetString(-943717149), Empresa, 0, 202, Indice, IndiceCliente, 212, dcTipoObjeto.PedidoProgramado, LineaFlujoTrabajo, Nothing, Nothing, Nothing, False, 0, 0, 0)
            ResetMainSession()
            Me.Close()
        End If

    End Sub
    Private Sub ocxPersonal_GeneralHabilitado(ByVal Habilitado As Boolean) Handles ocxPersonal.GeneralHabilitado
        GeneralHabilitado(Habilitado)
    End Sub
    ''' <summary>
    ''' Any change reported by the personnel control marks tab 1 modifying, whatever mModificando
    ''' says.
    ''' </summary>
    Private Sub ModificadoPor(ByVal sender As Object, ByVal mModificando As Boolean) Handles ocxPersonal.Modificado
        ObtenerFichas().BotonModificando(1) = True
    End Sub
    ''' <summary>
    ''' Opens the client message form for IndiceCliente with the current workflow line and the
    ''' current user's ID.
    ''' </summary>
    Private Sub MostrarVentana(ByVal Mensaje As Boolean)
        Dim FormaMensaje As frm_crMensaje = CType(CObj(OpenFormInstance(IndiceCliente, StringDecoder.GetString(-943717132), Empresa, 0, -2, IndiceCliente, 0, 0, dcTipoObjeto.Cliente, LineaFlujoTrabajo, Nothing, Nothing, Nothing, True, LicenseManager.CurrentUser.ID, 0, 0)), frm_crMensaje)

    End Sub
End Class
