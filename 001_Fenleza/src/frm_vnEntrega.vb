' Implements the data-entry window for a delivery document, created from a source document (a
' sales order, purchase order or supply requisition) or reopened from its own saved record. Cargar
' builds the toolbar and controls through PrepararFicha(0), and FichaClick then fills tab 1
' through CargarFicha, which copies the source or stored values into the private fields. Guardar
' validates tab 1, opens a transaction and calls GuardarFicha. GuardarFicha takes a folio, writes
' the record, and on first save also adds a source link row and advances the workflow line before
' the form closes. The tab's Prepared, Loaded and Modifying flags in ObtenerFichas drive which
' steps run again.
Imports DrataLor
Imports DrataLor.Estructuras

Public Class frm_vnEntrega
    Inherits frmDatos

    Private TipoDocumentoActual As dcTipoObjeto
    Private IndiceClienteActual As Long
    ''' <summary>
    ''' Source document index; zero means the window was opened without a source, and on a new
    ''' document CargarFicha then only shows a message instead of reading source values.
    ''' </summary>
    Private IndiceDocumentoOrigen As Long = 0
    Private TipoDocumentoOrigen As dcTipoObjeto
    ''' <summary>
    ''' Filled by MostrarDatosCliente in Cargar and read by TituloVentana for the company name shown
    ''' in the title.
    ''' </summary>
    Private DatosCliente As celCliente
    ''' <summary>
    ''' Borrador for a new document, otherwise the status code read from the stored row; it is
    ''' handed to FolioControl.EstadoDocumento.
    ''' </summary>
    Private EstadoActual As dcEstadoDocumento
    Private IndiceRelacion As Long
    ''' <summary>
    ''' Lower and upper bounds handed to the date picker in SeleccionarFecha; they are only assigned
    ''' on the new-document path of CargarFicha.
    ''' </summary>
    Private FechaMinima As Date
    Private FechaMaxima As Date
    ''' <summary>
    ''' Referencia1 to Referencia5 are copied from the source row on a new document, or from the
    ''' stored row when reopening (except Referencia5), and written back unchanged on first save;
    ''' Referencia2 and Referencia3 also feed ReplaceMovementLog.
    ''' </summary>
    Private Referencia1 As Long
    Private SubTipoOrigen As dcSubTipoObjeto
    Private FechaOrigen As Date
    Private Referencia2 As Long
    Private Referencia3 As Long
    Private Referencia4 As Long
    Private Referencia5 As Long


    Public Sub New()
        MyBase.New()

        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Stores the document type and source index before PrepararFicha(0) runs, because the toolbar
    ''' title and FolioControl initialisation both use TipoDocumentoActual.
    ''' </summary>
    Public Overrides Sub Cargar(ByVal mIndice As Long, ByVal mEmpresa As Long, ByVal mTipoDocumento As Long, ByVal mIndiceDocumentoAnterior As Long, ByVal Opcion3 As Long, ByVal Opcion4 As Long, ByVal mTipoObjetoPropietario As dcTipoObjeto, ByVal mLineaFlujoTrabajo As clsLineaFlujoTrabajo)
        MyBase.Cargar(mIndice, mEmpresa, mTipoDocumento, mIndiceDocumentoAnterior, Opcion3, Opcion4, mTipoObjetoPropietario, mLineaFlujoTrabajo)

        TipoDocumentoActual = CType(mTipoDocumento, dcTipoObjeto)
        IndiceDocumentoOrigen = mIndiceDocumentoAnterior

        PrepararFicha(0)

        TerminarCarga(False)

        'Cargar los datos del cliente
        AppGlobals.BuildSidebarPanel(ObtenerPanelCabecera(), 7)
        ' Loads the client record for IndiceClienteActual into DatosCliente; the panel fill and
        ' TituloVentana below both read DatosCliente, so this call must come first.
        AppGlobals.Variables.MostrarDatosCliente(AppGlobals.Connection, DatosCliente, IndiceClienteActual, True, Empresa, 0)

        'Info Clientes
        AppGlobals.FillClientPanel(ObtenerPanelCabecera().Controls.Item(StringTable.GetString(-943674371)), DatosCliente)

        'Titulo del formulario y forma de actualizacion
        TituloVentana()
    End Sub

    ''' <summary>
    ''' Cargando stays True while the tab is prepared and loaded, and it is reset before the base
    ''' handler runs.
    ''' </summary>
    Protected Overrides Sub FichaClick(ByVal mBoton As String, ByVal IndiceContenido As Long, ByRef Cancelar As Boolean)
        Cargando = True
        PrepararFicha(IndiceContenido)

        CargarFicha(IndiceContenido)

        Select Case IndiceContenido
            Case 1
                ConceptoControl.MostrarGuardar(GuardarVisible)
                ' The folio control offers saving only while Indice is 0, so an existing
                ' document's folio can be viewed but not edited.
                FolioControl.MostrarGuardar(GuardarVisible And Indice = 0)
                PersonalControl.MostrarGuardar(GuardarVisible)
                ' Focus goes to the concept selector when editing is allowed, otherwise to the
                ' notes box.
                If GuardarVisible Then
                    ConceptoControl.DarFoco(False)
                Else
                    AppGlobals.Functions.DarFoco(NotesTextBox, False)
                End If
        End Select
        Cargando = False

        MyBase.FichaClick(mBoton, IndiceContenido, Cancelar)
    End Sub

    ''' <summary>
    ''' An index of 0 builds the whole toolbar and initialises the child controls. Any other index
    ''' only sets the tab's Prepared flag once and returns at once on later calls, so CargarFicha's
    ''' own call with 1 after FichaClick's call does nothing.
    ''' </summary>
    Private Sub PrepararFicha(ByVal indiceFicha As Long)
        'Barra de botones
        If indiceFicha = 0 Then
            BotonGeneral()

            AppGlobals.AddToolStripSeparator(MainToolStrip, StringTable.GetString(-943671815), String.Empty)

            AppGlobals.AddToolStripButton(String.Empty, MainToolStrip, StringTable.GetString(-943663910), 14, StringTable.GetString(-943663214), String.Empty, 0, New EventHandler(AddressOf BarraBotonClick), String.Empty, 1)

            AppGlobals.AddToolStripSeparator(MainToolStrip, StringTable.GetString(-943663200), String.Empty)

            AppGlobals.AddToolStripButton(Nombre, MainToolStrip, StringTable.GetString(-943657877), 13, StringTable.GetString(-943671854), String.Empty, 0, New EventHandler(AddressOf BarraBotonClick), String.Empty, 1)

            ' The tab button and its config menu entry are added only when no tab buttons exist
            ' yet, so repeated preparation does not duplicate them.
            If ObtenerFichas().TotalBotones = 0 Then
                Dim mFichas As objFichas.Fichas = ObtenerFichas()
                AppGlobals.AddToolStripButtonFor(Nombre, mFichas, StringTable.GetString(-943674868), 1, StringTable.GetString(-943674868), String.Empty, 1, Nothing, Nothing, 1)
                EstablecerFichas(mFichas)
                AgregarMenuConfig(StringTable.GetString(-943674868), 1)
            End If

            ' The title is built to end with the separator string, because TituloVentana later
            ' cuts Text at that separator.
            Me.Text = AppGlobals.Languages.MensajePantallaReferencia(StringTable.GetString(-943672299), StringTable.GetString(-943672299), TipoDocumentoActual, String.Empty) & StringTable.GetString(-943711179)
            MostrarGuardar(False)

            Me.FolioControl.Iniciar(AppGlobals.Connection, My.Application.Info, Empresa, TipoDocumentoActual)
            Me.PersonalControl.Iniciar(AppGlobals.Connection, My.Application.Info, Empresa, dcTipoObjeto.Personal, True, False)
            Me.ConceptoControl.Iniciar(AppGlobals.Connection, My.Application.Info, Empresa, dcTipoObjeto.Entrega, 0, dcTipoConcepto.Movimiento, Nothing)

            accBoton.Tag = String.Empty

            AppGlobals.AddToolStripButton(String.Empty, MainToolStrip, StringTable.GetString(-943711057), 17, StringTable.GetString(-943711057), String.Empty, 0, New EventHandler(AddressOf BarraBotonClick), String.Empty, 1)
            AppGlobals.BuildToolbar(MainToolStrip, True, False, True, False, False, True, False, True, New EventHandler(AddressOf BarraBotonClick), False, False)

            LogoTipoObjeto(dcTipoObjeto.Entrega, 1)

            ' The client control is initialised for operating areas, not clients, and a fixed
            ' general filter is applied to its list.
            ClienteControl.Iniciar(AppGlobals.Connection, My.Application.Info, Empresa, dcTipoObjeto.AreaOperativa, False, False)
            ClienteControl.MostrarRazonSocial = True
            ClienteControl.AplicarFiltroGeneral = StringTable.GetString(-943506157)
        Else
            If ObtenerFichas().BotonPreparado(indiceFicha) Then Exit Sub
            ObtenerFichas().BotonPreparado(indiceFicha) = True
        End If
    End Sub

    ''' <summary>
    ''' Loads tab 1 once; the Loaded flag blocks a second load until Cancelar clears it. A new
    ''' document copies its values from the source document, and an existing one reads its own
    ''' stored row, then reads the source only to recover the source type.
    ''' </summary>
    Private Sub CargarFicha(ByVal indiceFicha As Long)
        If ObtenerFichas().BotonCargado(indiceFicha) Then Exit Sub

        Dim fila As DataRow

        If Nuevo Then
            Select Case indiceFicha
                Case 1
                    'Datos Generales
                    If IndiceDocumentoOrigen > 0 Then
                        'Info. de la entidad de procedencia
                        Using tabla As DataTable = AppGlobals.Connection.Consultar(StringTable.GetString(-943506119) & IndiceDocumentoOrigen, True)
                            ' Rows(0) assumes the query returns at least one row for the source
                            ' index; an empty result would throw here.
                            fila = tabla.Rows(0)
                            Referencia5 = CLng(fila(StringTable.GetString(-943700982)))
                            ContactoButton.Tag = CLng(fila(StringTable.GetString(-943506005)))
                            ContactoButton.Text = AppGlobals.Variables.MostrarNombreContacto(AppGlobals.Connection, CLng(fila(StringTable.GetString(-943506005))))
                            IndiceClienteActual = CLng(fila(StringTable.GetString(-943716875)))
                            ClienteControl.IndiceCliente = CLng(fila(StringTable.GetString(-943677317)))
                            TipoDocumentoOrigen = CType(CInt(fila(StringTable.GetString(-943717850))), dcTipoObjeto)
                            IndiceRelacion = CLng(fila(StringTable.GetString(-943699405)))
                            Referencia1 = CLng(fila(StringTable.GetString(-943636718)))
                            SubTipoOrigen = CType(CLng(fila(StringTable.GetString(-943714562))), dcSubTipoObjeto)
                            Referencia2 = CLng(fila(StringTable.GetString(-943699129)))
                            Referencia3 = CLng(fila(StringTable.GetString(-943536550)))
                            Referencia4 = CLng(fila(StringTable.GetString(-943636990)))

                            ' A purchase-order source clears the assigned staff member and a
                            ' sales-order source takes it from the source row; any other source
                            ' type leaves the staff control as it was.
                            Select Case TipoDocumentoOrigen
                                Case dcTipoObjeto.PedidoCompra
                                    PersonalControl.IndicePersonal = 0
                                Case dcTipoObjeto.PedidoVenta
                                    PersonalControl.IndicePersonal = CLng(fila(StringTable.GetString(-943506011)))
                            End Select

                            ' The workflow line is replaced only when one was passed in. The new
                            ' line is built from the source document's workflow index, then
                            ' advanced to the sales, delivery, picking stage for a delivery
                            ' object.
                            If Not LineaFlujoTrabajo Is Nothing Then
                                LineaFlujoTrabajo.Dispose()
                                LineaFlujoTrabajo = Nothing
                                LineaFlujoTrabajo = New clsLineaFlujoTrabajo(CLng(fila(StringTable.GetString(-943717844))), IndiceDocumentoOrigen, TipoDocumentoOrigen, AppGlobals.Connection)
                                LineaFlujoTrabajo.AvanzarDocumento(flFlujoTrabajo.Ventas, flFase.Entrega, flEtapa.Surtido, dcTipoObjeto.Entrega)
                            End If

                            ' A new document starts dated now; the Tag holds the Date and the Text
                            ' shows it formatted, and GuardarFicha later reads the Tag.
                            FechaButton.Tag = Now
                            FechaButton.Text = AppGlobals.Functions.Formato(Now, tvTipoCampo.FechaHoraMinutos, 0, True, False)
                            FechaMinima = CDate(fila(StringTable.GetString(-943706937)))
                            FechaOrigen = CDate(fila(StringTable.GetString(-943685829)))
                            ' When the current time is at or after the minimum, the maximum is
                            ' the current time. Otherwise it is one hour after the minimum.
                            If Now >= FechaMinima Then
                                FechaMaxima = Now
                            Else
                                ' For example, a minimum of 10:00 with the clock at 09:30 gives a
                                ' maximum of 11:00, while the clock at 10:15 gives a maximum of
                                ' 10:15.
                                FechaMaxima = CDate(fila(StringTable.GetString(-943706937))).AddHours(1)
                            End If
                            fila = Nothing
                        End Using
                    Else
                        MsgBox(StringTable.GetString(-943505985))
                    End If

                    ' A new document starts with no concept, which ValidarFicha rejects, so the
                    ' user has to pick one before saving.
                    Me.ConceptoControl.IndiceConceptoDocumento = 0

                    FolioControl.CargarNuevo(True, String.Empty, String.Empty)

                    PrepararFicha(1)

                    ObtenerFichas().BotonCargado(1) = True

                    ' Loading itself does not count as a change, so Modifying is cleared and
                    ' Guardar refuses to save until a control reports an edit.
                    ObtenerFichas().BotonModificando(1) = False
                    EstadoActual = dcEstadoDocumento.Borrador
                    ' The date control is hidden for a new document and shown with the stored
                    ' value when an existing one is reopened.
                    FechaControl.Hide()
                    MostrarDireccionCliente()
                    MostrarGuardar(True)
            End Select

        Else
            Select Case indiceFicha
                Case 1
                    ' Reads the stored delivery row by object type and Indice; CargarCamposVentana
                    ' fills the bound fields from it before the explicit assignments below.
                    Using tabla As DataTable = AppGlobals.Connection.Consultar(StringTable.GetString(-943505946) & dcTipoObjeto.Entrega & StringTable.GetString(-943644048) & Indice, True)
                        AppGlobals.Connection.CargarCamposVentana(Me, Campos, tabla, StringTable.GetString(-943654285), False)
                        fila = tabla.Rows(0)

                        ContactoButton.Tag = CLng(fila(StringTable.GetString(-943506005)))
                        ContactoButton.Text = AppGlobals.Variables.MostrarNombreContacto(AppGlobals.Connection, CLng(fila(StringTable.GetString(-943506005))))

                        IndiceClienteActual = CLng(fila(StringTable.GetString(-943716875)))
                        IndiceDocumentoOrigen = CLng(fila(StringTable.GetString(-943676471)))
                        Referencia1 = CLng(fila(StringTable.GetString(-943636718)))
                        Me.FolioControl.IndiceFolio = CLng(fila(StringTable.GetString(-943694072)))
                        Me.FolioControl.Serie = CStr(fila(StringTable.GetString(-943715989)))
                        Me.FolioControl.Folio = CLng(fila(StringTable.GetString(-943715995)))
                        FechaButton.Tag = CDate(fila(StringTable.GetString(-943706937)))
                        Referencia2 = CLng(fila(StringTable.GetString(-943699129)))
                        Referencia3 = CLng(fila(StringTable.GetString(-943536550)))
                        Referencia4 = CLng(fila(StringTable.GetString(-943636990)))
                        FechaButton.Text = AppGlobals.Functions.Formato(CDate(fila(StringTable.GetString(-943706937))), tvTipoCampo.FechaHoraMinutos, 0, True, False)
                        IndiceRelacion = CLng(fila(StringTable.GetString(-943699405)))
                        PersonalControl.IndicePersonal = CLng(fila(StringTable.GetString(-943506011)))

                        ' The status column is read as a Byte before conversion to
                        ' dcEstadoDocumento.
                        EstadoActual = CType(CByte(fila(StringTable.GetString(-943704759))), dcEstadoDocumento)
                        FolioControl.EstadoDocumento(EstadoActual, Date.MinValue)
                        ConceptoControl.IndiceConceptoDocumento = CLng(fila(StringTable.GetString(-943703066)))

                        'Estado del documento
                        AppGlobals.Functions.BotonVisible(MainToolStrip, StringTable.GetString(-943684645), False, True)


                        ' Any existing workflow line is always discarded here and rebuilt from
                        ' this delivery's own workflow index, Indice and type.
                        If Not LineaFlujoTrabajo Is Nothing Then
                            LineaFlujoTrabajo.Dispose()
                            LineaFlujoTrabajo = Nothing
                        End If

                        LineaFlujoTrabajo = New clsLineaFlujoTrabajo(CLng(fila(StringTable.GetString(-943717844))), Indice, TipoDocumentoActual, AppGlobals.Connection)

                        'Estado del proceso
                        ClienteControl.IndiceCliente = CLng(fila(StringTable.GetString(-943677317)))

                        FolioControl.EstadoPaso(LineaFlujoTrabajo)

                        FechaControl.Show()

                        ' The date control shows a second stored date together with the stored
                        ' user name, the same user name column that first save fills from the
                        ' current user.
                        FechaControl.SetValue(CDate(fila(StringTable.GetString(-943717819))), tvTipoCampo.FechaHoraMinutos, CStr(fila(StringTable.GetString(-943686608))))

                        MostrarDireccionCliente()


                        NotesTextBox.Text = AppGlobals.Connection.LeerObservaciones(TipoDocumentoActual, Indice)

                        'Geolocalizacion
                        If Not fila.IsNull(StringTable.GetString(-943644025)) Then
                            Latitud = CDbl(fila(StringTable.GetString(-943644025)))
                            Longitud = CDbl(fila(StringTable.GetString(-943644011)))
                            MostrarUbicacion(BarraPrincipal)
                        End If
                        fila = Nothing
                    End Using

                    ' The stored row does not supply the source type, so it is read from the
                    ' source document itself; AbrirDocumentoOrigen needs it.
                    Using tablaOrigen As DataTable = AppGlobals.Connection.Consultar(StringTable.GetString(-943602537) & IndiceDocumentoOrigen, True)
                        TipoDocumentoOrigen = CType(CInt(tablaOrigen.Rows(0).Item(StringTable.GetString(-943717850))), dcTipoObjeto)
                    End Using
            End Select

            ' Both flags are set for any index on this path, but only tab 1 is actually loaded.
            ObtenerFichas().BotonModificando(indiceFicha) = False
            ObtenerFichas().BotonCargado(indiceFicha) = True
        End If
    End Sub

    ''' <summary>
    ''' A new document with no reported edits returns False without saving. On success, Nuevo is
    ''' still True when Guardado runs and is cleared only afterwards. The window then closes and the
    ''' base result is returned.
    ''' </summary>
    Protected Overrides Function Guardar() As Boolean
        'Validar los cambios 
        If Nuevo And Not ObtenerFichas().BotonModificando(1) Then Return False
        'Validar la informacion
        If Not ValidarFicha(1) Then Return False

        Espera_Guardar(True)

        'Iniciar la transaccion
        AppGlobals.Connection.Ejecutar(StringTable.GetString(-943703920), False)

        If Not GuardarFicha(1) Then
            ' On failure a different statement ends the transaction and the wait indicator is
            ' cleared before returning False.
            AppGlobals.Connection.Ejecutar(StringTable.GetString(-943712770), False)
            Espera_Guardar(False)
            Return False
        End If

        AppGlobals.Connection.Ejecutar(StringTable.GetString(-943708796), False)

        Guardado(Indice, Nuevo)

        Espera_Guardar(False)

        If Nuevo Then
            Nuevo = False
            ' MoveOpenEntry receives the key Indice that GuardarFicha read back after saving,
            ' replacing the entry that was registered for the unsaved window.
            AppGlobals.MoveOpenEntry(IndiceOrigen, Name, Empresa, Indice, 0)
        End If

        MostrarGuardar(False)


        ObtenerFichas().BotonModificando(1) = False

        Me.Close()
        Return MyBase.Guardar

    End Function

    ''' <summary>
    ''' An untouched tab passes without checks. Otherwise the bound fields are validated first, then
    ''' a concept is required, and any failure selects the tab, shows a message, focuses the control
    ''' and returns False.
    ''' </summary>
    Private Function ValidarFicha(ByVal indiceFicha As Long) As Boolean
        If Not ObtenerFichas().BotonModificando(indiceFicha) Then Return True

        Dim validacion As ValidacionCampo
        Select Case indiceFicha
            Case 1
                validacion = AppGlobals.Connection.ValidarCamposVentana(Me, Campos, StringTable.GetString(-943654285), False)
                If Not validacion.Valido Then
                    ObtenerFichas().BotonSeleccionado(False, False) = validacion.IndiceContenido
                    MsgBox(AppGlobals.Variables.MostrarSistema(StringTable.GetString(-943667312), validacion.MensajeError), MsgBoxStyle.Information, StringTable.GetString(-943712925))
                    AppGlobals.Functions.DarFoco(validacion.Objeto, True)
                    Return False
                Else
                    ' Notes are reformatted as a paragraph only once the bound fields have passed.
                    AppGlobals.Functions.FormatoTexto(NotesTextBox, tvTipoCampo.Parrafo, 0, False)

                    If Me.ConceptoControl.IndiceConceptoDocumento = 0 Then
                        ObtenerFichas().BotonSeleccionado(False, False) = 1
                        MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, StringTable.GetString(-943681577), 8, String.Empty), MsgBoxStyle.Information, StringTable.GetString(-943712925))
                        ' Focus goes to the object returned by the bound-field validation, which
                        ' had passed, not to the concept control.
                        AppGlobals.Functions.DarFoco(validacion.Objeto, True)
                        Return False
                    End If

                End If
        End Select

        Return True
    End Function

    ''' <summary>
    ''' Returns True without writing when tab 1 was not modified. Otherwise it saves the delivery
    ''' row, reads back its key into Indice, and only on first save adds the source link row and
    ''' advances the workflow. Each write then runs a statement for the source document and replaces
    ''' the movement log.
    ''' </summary>
    Private Function GuardarFicha(ByVal indiceFicha As Long) As Boolean
        If Not ObtenerFichas().BotonModificando(indiceFicha) Then Return True

        Select Case indiceFicha
            Case 1
                'Generar un codigo consecutivo
                Dim fecha As Date = CDate(FechaButton.Tag)

                ' For a new document this loop repeats until GuardarCodigoEntidad accepts the
                ' folio. After each refusal it ends the transaction and begins it again before
                ' asking FolioControl for another automatic folio. A failure of
                ' MostrarFolioAutomatico aborts the save.
                Do While Nuevo
                    If Not Me.FolioControl.MostrarFolioAutomatico(True, String.Empty, String.Empty) Then Return False

                    If AppGlobals.Connection.GuardarCodigoEntidad(Me.TipoDocumentoActual, Empresa, Me.FolioControl.Serie, Me.FolioControl.Folio) Then Exit Do
                    AppGlobals.Connection.Ejecutar(StringTable.GetString(-943712770), False)
                    AppGlobals.Connection.Ejecutar(StringTable.GetString(-943703920), False)
                Loop


                ' For a new document Indice is still 0 when this query runs, and the row is added
                ' below.
                Using tabla As DataTable = AppGlobals.Connection.Consultar(StringTable.GetString(-943659660) & Indice, StringTable.GetString(-943681577), True, True)

                    Dim fila As DataRow

                    If Nuevo Then
                        fila = tabla.NewRow
                        tabla.Rows.Add(fila)
                        AppGlobals.Connection.ValoresPredeterminados(tabla, fila)
                        fila(StringTable.GetString(-943717296)) = Empresa
                        fila(StringTable.GetString(-943716875)) = IndiceClienteActual
                        fila(StringTable.GetString(-943700982)) = Referencia5
                        fila(StringTable.GetString(-943716869)) = dcTipoObjeto.Cliente
                        fila(StringTable.GetString(-943717850)) = TipoDocumentoActual
                        fila(StringTable.GetString(-943715989)) = FolioControl.Serie
                        fila(StringTable.GetString(-943715995)) = FolioControl.Folio
                        fila(StringTable.GetString(-943706937)) = fecha
                        ' Stores the date with its time dropped, so 14:35 on a day becomes
                        ' midnight of that day, next to the full timestamp and its text form.
                        fila(StringTable.GetString(-943714849)) = fecha.Date
                        fila(StringTable.GetString(-943714839)) = AppGlobals.FormatDateText(fecha)
                        fila(StringTable.GetString(-943704759)) = dcEstadoDocumento.Vigente
                        fila(StringTable.GetString(-943703066)) = Me.ConceptoControl.IndiceConceptoDocumento
                        fila(StringTable.GetString(-943700917)) = 1
                        fila(StringTable.GetString(-943506011)) = PersonalControl.IndicePersonal
                        fila(StringTable.GetString(-943699405)) = IndiceRelacion
                        fila(StringTable.GetString(-943676471)) = IndiceDocumentoOrigen
                        fila(StringTable.GetString(-943704769)) = TipoDocumentoOrigen
                        fila(StringTable.GetString(-943694072)) = FolioControl.IndiceFolio
                        fila(StringTable.GetString(-943694078)) = LicenseManager.CurrentUser.ID
                        fila(StringTable.GetString(-943686608)) = LicenseManager.CurrentUser.Nombre
                        fila(StringTable.GetString(-943714562)) = SubTipoOrigen
                        fila(StringTable.GetString(-943685829)) = FechaOrigen
                        fila(StringTable.GetString(-943636718)) = Referencia1
                        fila(StringTable.GetString(-943699129)) = Referencia2
                        fila(StringTable.GetString(-943536550)) = Referencia3
                        fila(StringTable.GetString(-943636990)) = Referencia4
                        ' A new delivery starts with dcEstadoSurtido.No and status Vigente, not
                        ' the Borrador state shown while editing.
                        fila(StringTable.GetString(-943677323)) = dcEstadoSurtido.No
                    Else
                        fila = tabla.Rows(0)
                    End If
                    ' Contact and client are written on every save, new or existing, because both
                    ' can be changed after creation.
                    fila(StringTable.GetString(-943506005)) = CLng(ContactoButton.Tag)
                    fila(StringTable.GetString(-943677317)) = ClienteControl.IndiceCliente

                    AppGlobals.Connection.GuardarCamposVentana(Me, Campos, tabla, StringTable.GetString(-943654285), False)

                    AppGlobals.Connection.Guardar(StringTable.GetString(-943681577), True)

                    ' The key is only readable after Guardar has written the row; the
                    ' observations, relation row and workflow step below all need this Indice.
                    Indice = CLng(fila(StringTable.GetString(-943717056)))
                    AppGlobals.Connection.GuardarObservaciones(TipoDocumentoActual, Indice, NotesTextBox.Text)

                    fila = Nothing
                End Using

                ' This appends a row linking the document to its source type and index on the
                ' first save only.
                If Nuevo Then
                Using tabla As DataTable = AppGlobals.Connection.Consultar(StringTable.GetString(-943506208), StringTable.GetString(-943681577), False, True)
                    Dim fila As DataRow = tabla.NewRow

                    tabla.Rows.Add(fila)
                    AppGlobals.Connection.ValoresPredeterminados(tabla, fila)
                    ' The link row stores the new delivery's Indice together with the source type
                    ' and source index taken from CargarFicha.
                    fila(StringTable.GetString(-943717296)) = Indice
                    fila(StringTable.GetString(-943718184)) = TipoDocumentoOrigen
                    fila(StringTable.GetString(-943715301)) = 1
                    fila(StringTable.GetString(-943654200)) = IndiceDocumentoOrigen

                    AppGlobals.Connection.Guardar(StringTable.GetString(-943681577), True)
                End Using

                ' Runs after the link row is saved and while Nuevo is still True, because Guardar
                ' clears the flag only after GuardarFicha returns.
                AvanzarFlujoTrabajo()
                End If

                ' This statement targets the source document and runs on every save, not only the
                ' first one.
                AppGlobals.Connection.Ejecutar(StringTable.GetString(-943505658) & IndiceDocumentoOrigen & StringTable.GetString(-943703518), False)

                DocumentOperations.ReplaceMovementLog(fecha, Referencia2, TipoDocumentoActual, Indice, Referencia3)
        End Select
        Return True
    End Function

    ''' <summary>
    ''' Discards edits by clearing the Loaded flag and reloading tab 1 from the database or the
    ''' source; unmodified tabs are left as they are.
    ''' </summary>
    Protected Overrides Sub Cancelar()
        If ObtenerFichas().BotonModificando(1) Then
            'Cancelar los cambios en el boton
            ObtenerFichas().BotonCargado(1) = False
            CargarFicha(1)
        End If

        MostrarGuardar(False)
    End Sub

    Protected Overrides Sub TituloVentana()
        ' InStr is 1-based, so with the separator at position 12 the first 11 characters are kept,
        ' then the separator, folio and company name are appended. Text must contain the
        ' separator, which PrepararFicha(0) puts there; otherwise InStr gives 0 and Substring
        ' receives -1.
        Text = Text.Substring(0, InStr(Text, StringTable.GetString(-943711179)) - 1) & StringTable.GetString(-943711179) & FolioControl.SerieFolio & StringTable.GetString(-943680817) & DatosCliente.RazonSocial
    End Sub

    Private Sub ocx_GeneralHabilitado(ByVal valor As Boolean) Handles ConceptoControl.GeneralHabilitado, ClienteControl.GeneralHabilitado, ClienteControl.GeneralHabilitado
        GeneralHabilitado(valor)
    End Sub

    ''' <summary>
    ''' Any edit marks tab 1 as modified. The first named control does nothing more, the second also
    ''' refreshes the client address, and every other control sends the same key string.
    ''' </summary>
    Private Sub Control_Modificado(ByVal sender As Object, ByVal e As Boolean) Handles PersonalControl.Modificado, ConceptoControl.Modificado, FolioControl.Modificado, ClienteControl.Modificado
        ObtenerFichas().BotonModificando(1) = True
        Dim nombreControl As String = CType(sender, Control).Name

        Select Case nombreControl
            Case StringTable.GetString(-943654902)
            Case StringTable.GetString(-943654588)
                MostrarDireccionCliente()
                SendKeys.Send(StringTable.GetString(-943681823))
            Case Else
                SendKeys.Send(StringTable.GetString(-943681823))
        End Select
    End Sub

    Private Sub Control_Enter(ByVal sender As Object, ByVal e As EventArgs) Handles PersonalControl.Enter, ConceptoControl.Enter, FolioControl.Enter
        accBoton.Hide()
    End Sub

    Protected Overrides Sub BorrarPrincipal()
        MyBase.BorrarPrincipal()
    End Sub

    Public Overrides ReadOnly Property Nombre() As String
        Get
            Return StringTable.GetString(-943717432)
        End Get
    End Property

    ''' <summary>
    ''' Returns early when the form is already disposed. Every other click is dispatched here and
    ''' then always passed to the base handler, including names not matched below.
    ''' </summary>
    Protected Overrides Sub BotonClick(ByVal mNombre As String, ByVal IndiceContenido As Long)
        If Me.IsDisposed Then Exit Sub

        Select Case mNombre
            Case StringTable.GetString(-943603936)
                Me.Close()
            Case StringTable.GetString(-943663910)
                AbrirCliente()
            Case StringTable.GetString(-943657877)
                AbrirDocumentoOrigen()
            Case StringTable.GetString(-943711057) 'Flujo de Trabajo
                AbrirFlujoTrabajo(LineaFlujoTrabajo)
            Case StringTable.GetString(-943666198) 'Nota
                NotaMensajeActividad(LineaFlujoTrabajo, acTipoActividad.NotaAlAutor, Nothing, 0, String.Empty)
            Case StringTable.GetString(-943666178) 'Mensaje
                NotaMensajeActividad(LineaFlujoTrabajo, acTipoActividad.Mensaje, Nothing, 0, String.Empty)
            Case StringTable.GetString(-943668181) 'Documentos
                AbrirDocumentacion(LineaFlujoTrabajo, TipoDocumentoActual, dcTipoObjeto.Documento)
        End Select

        MyBase.BotonClick(mNombre, IndiceContenido)
    End Sub

    ''' <summary>
    ''' Does nothing while no client index has been set.
    ''' </summary>
    Private Sub AbrirCliente()
        If Me.IndiceClienteActual = 0 Then Exit Sub

        AppGlobals.OpenFormByName(StringTable.GetString(-943669383), Empresa, IndiceClienteActual, 2, 0, 0, 0, Nothing, Nothing, Nothing, Nothing, Nothing, False, 0, 0, 0)
    End Sub

    ''' <summary>
    ''' Each known source type opens its own form; a sales order passes its own type as the option
    ''' where the others pass a fixed number. When this delivery has not been saved (Indice 0), the
    ''' Modifying flag is cleared and the window closes, discarding the draft.
    ''' </summary>
    Private Sub AbrirDocumentoOrigen()
        Select Case TipoDocumentoOrigen
            Case dcTipoObjeto.RequisicionInsumo
                AppGlobals.OpenFormByName(StringTable.GetString(-943663126), Empresa, IndiceDocumentoOrigen, 203, 0, IndiceClienteActual, 0, Nothing, Nothing, Nothing, Nothing, Nothing, False, 0, 0, 0)
            Case dcTipoObjeto.PedidoCompra
                AppGlobals.OpenFormByName(StringTable.GetString(-943674845), Empresa, IndiceDocumentoOrigen, 204, 0, IndiceClienteActual, 0, Nothing, Nothing, Nothing, Nothing, Nothing, False, 0, 0, 0)
            Case dcTipoObjeto.PedidoVenta
                AppGlobals.OpenFormByName(StringTable.GetString(-943663119), Empresa, IndiceDocumentoOrigen, TipoDocumentoOrigen, 0, IndiceClienteActual, 0, Nothing, Nothing, Nothing, Nothing, Nothing, False, 0, 0, 0)
        End Select

        If Indice = 0 Then
            ObtenerFichas().BotonModificando(1) = False
            Close()
        End If

    End Sub

    ''' <summary>
    ''' Does nothing without a workflow line or when the line has no process. The server time is
    ''' read once so that the saved step and the process advance share the same timestamp.
    ''' </summary>
    Private Sub AvanzarFlujoTrabajo()
        If LineaFlujoTrabajo Is Nothing Then Exit Sub
        Dim fechaServidor As Date = AppGlobals.Connection.HoraServidor

        If LineaFlujoTrabajo.SinProceso Then Exit Sub

        ' When a previous record exists, a second line is built from the start model index, its
        ' active earlier processes are deactivated, and it is disposed before the current line is
        ' changed.
        If LineaFlujoTrabajo.IndiceRegistroAnterior > 0 Then
            Dim lineaAnterior As New clsLineaFlujoTrabajo(LineaFlujoTrabajo.IndiceProcesoLineaFlujoTrabajoInicioDocumentoModelo, AppGlobals.Connection)
            lineaAnterior.DesactivarProcesosAnteriores(flEstadoPaso.Activo)
            lineaAnterior.Dispose()
            lineaAnterior = Nothing
        End If

        LineaFlujoTrabajo.IndiceProcesoLineaFlujoTrabajoInicioDocumentoModelo = 0
        LineaFlujoTrabajo.IndiceDocumentoModelo = Indice
        ' The step is stored as finished with the folio text made of series and number joined,
        ' e.g. series A and folio 15 give A15.
        LineaFlujoTrabajo.GuardarPaso(Indice, fechaServidor, LicenseManager.CurrentUser.ID, flEstadoPaso.Terminado, 1, FolioControl.Serie & FolioControl.Folio, True, False, 0, False, False, True)

        AppGlobals.Connection.Ejecutar(StringTable.GetString(-943676477) & LineaFlujoTrabajo.IndiceLineaFlujoTrabajo & StringTable.GetString(-943703865) & Indice & StringTable.GetString(-943703518), False)

        ' The advance uses the same server time, and FolioControl then shows the new step state.
        LineaFlujoTrabajo.AvanzarProceso(True, fechaServidor, False, 0, False, False)

        'Info del objeto
        FolioControl.EstadoPaso(LineaFlujoTrabajo)
    End Sub

    Private Sub Control_Cambio(ByVal sender As Object, ByVal e As EventArgs) Handles NotesTextBox.TextChanged
        ObtenerFichas().BotonModificando(1) = True
    End Sub

    ''' <summary>
    ''' The base decides the final visibility, and the client control follows that result, not the
    ''' requested value.
    ''' </summary>
    Protected Overrides Function MostrarGuardar(ByVal Valor As Boolean) As Boolean
        Valor = MyBase.MostrarGuardar(Valor)
        ClienteControl.MostrarGuardar(Valor, False)

        Return Valor
    End Function

    Private Sub ContactoButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ContactoButton.Click
        SeleccionarContacto(CType(sender, Button).Name)
    End Sub

    ''' <summary>
    ''' Only acts while saving is allowed. It lists the client's contacts into a collection, opens
    ''' the general selector with Seleccionados as callback, or moves focus to notes when there are
    ''' none.
    ''' </summary>
    Private Sub SeleccionarContacto(ByVal nombreBoton As String)
        If Not GuardarVisible Then Exit Sub

        Dim contactos As New Collection

        Select Case nombreBoton
            Case StringTable.GetString(-943508953)
                AppGlobals.Variables.MostrarContactosCliente(AppGlobals.Connection, contactos, IndiceClienteActual, dcTipoObjeto.Cliente)
                If contactos.Count > 0 Then
                    Dim cancelado As Boolean = False
                    AppGlobals.General.SeleccionGeneral(AddressOf GeneralHabilitado, Nothing, Empresa, 0, 0, AddressOf Seleccionados, True, 1, String.Empty, contactos, 0, cancelado, String.Empty, AppGlobals.Variables.MostrarTipoObjeto(dcTipoObjeto.Contacto), Me.FindForm, Nothing, False)
                Else
                    AppGlobals.Functions.DarFoco(NotesTextBox, False)
                End If
        End Select

        ' The collection is 1-based; items are disposed and removed from the last to the first
        ' until it is empty, whether or not a selection was made.
        Do While contactos.Count > 0
            CType(contactos.Item(contactos.Count), celValores).Dispose()
            contactos.Remove(contactos.Count)
        Loop
    End Sub

    ''' <summary>
    ''' Only the first selected item is used, and type 1 is the only one handled. Any non-empty
    ''' selection marks tab 1 as modified.
    ''' </summary>
    Private Sub Seleccionados(ByVal mIndice As Long, ByVal mTipo As Integer, ByVal mSeleccionados As Collection, ByRef mCancelar As Boolean)
        If mSeleccionados.Count = 0 Then Exit Sub

        Dim valores As celValores = CType(mSeleccionados.Item(1), celValores)
        Select Case mTipo
            Case 1
                ' The display text comes from the item's second column, while the Tag keeps its
                ' index, which GuardarFicha writes as the contact.
                ContactoButton.Text = valores.ColN(2)
                ContactoButton.Tag = valores.Indice
                AppGlobals.Functions.DarFoco(NotesTextBox, False)
        End Select
        valores = Nothing

        ObtenerFichas().BotonModificando(1) = True
    End Sub

    Private Sub FechaButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles FechaButton.Click
        If Not GuardarVisible Then Exit Sub

        Dim resultado As Boolean = SeleccionarFecha()
    End Sub

    ''' <summary>
    ''' Opens the picker without blocking, bounded by FechaMinima and FechaMaxima, and keeps the
    ''' form disabled while polling with DoEvents and a sleep until the picker reports it is closed.
    ''' The handler is removed before the picker is disposed, and the result is False only when the
    ''' user cancelled.
    ''' </summary>
    Private Function SeleccionarFecha() As Boolean
        If Not GuardarVisible Then Return False

        Using selector As New frmSeleccionarFechaHora
            With selector
                AddHandler .Seleccionados, AddressOf FechaSeleccionada

                .Fecha = CDate(FechaButton.Tag)
                .Cargar(FechaMinima, FechaMaxima, False, 0, False)

                AppGlobals.Functions.CentrarForma(Me, selector)

                .ShowInTaskbar = False
                .Show(Me)

                GeneralHabilitado(False)

                Do While .Abierto
                    Application.DoEvents()
                    System.Threading.Thread.Sleep(AppGlobals.PollIntervalMs)
                Loop

                GeneralHabilitado(True)

                RemoveHandler .Seleccionados, AddressOf FechaSeleccionada

                If .Cancelado Then
                    Return False
                End If

            End With
        End Using

        Return True
    End Function


    ''' <summary>
    ''' A cancelled pick leaves the date unchanged. Otherwise the Tag and the text are both updated
    ''' so that GuardarFicha reads the new date, and focus moves to the staff control.
    ''' </summary>
    Private Sub FechaSeleccionada(ByVal mFecha As Date, ByVal mCancelado As Boolean, ByVal mOpcion As Integer)
        If mCancelado Then Exit Sub
        FechaButton.Tag = mFecha
        FechaButton.Text = AppGlobals.Functions.Formato(mFecha, tvTipoCampo.FechaHoraMinutos, 0, True, False)
        PersonalControl.DarFoco(False)
    End Sub

    ''' <summary>
    ''' Skips when no client is selected. Otherwise it reads the client's first row, which must
    ''' exist, and shows the address field after passing it through LicenseManager.DecodeCipherText.
    ''' </summary>
    Private Sub MostrarDireccionCliente()
        If ClienteControl.IndiceCliente = 0 Then Exit Sub

        Using tabla As DataTable = AppGlobals.Connection.Consultar(StringTable.GetString(-943684303) & ClienteControl.IndiceCliente, True)
            Dim fila As DataRow

            fila = tabla.Rows(0)
            InfoLabel.Text = LicenseManager.DecodeCipherText(CStr(fila(StringTable.GetString(-943717029))))
            InfoLabel.Show()
            fila = Nothing
        End Using
    End Sub

End Class
