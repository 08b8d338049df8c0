' Shows one grid line for each meter reading of a service ticket, lets the user pick a reading
' date, staff member, contact and counter values for each line, and saves the complete lines as
' child tickets with their counters. Cargar builds the header. FichaClick runs PrepararFicha,
' which adds the fixed grid columns once, and then CargarFicha, which reads the ticket, adds one
' column per counter type through CargarColumnasContador and fills the lines through
' CargarLecturas. Guardar calls ValidarFicha and then GuardarFicha, runs three connection
' statements around the write, and then reloads the lines or closes the form. The methods share
' several values: tiposContador, idCondicionContrato, estadoTicket, the activity index kept in
' ButtonAccept.Tag, and the per-line Adicional values, where -1 in the ticket column marks a line
' that has no saved reading ticket yet.
Imports DrataLor
Imports DrataLor.Estructuras
Public Class frm_srTomaLectura
    '******************************************************************************************************
    '* frm_srTomaLectura                                                                                  *
    '******************************************************************************************************
    '* Descripción general:   Esta interface se usa para capturar las lecturas de contador de un ticket
    '*                        de servicio. La tabla de captura es un objeto objCaptura.Captura.
    '******************************************************************************************************
    Private datosCliente As celCliente
    ''' <summary>
    ''' Both ids are set by Cargar before any tab loads; idTicket is the parent ticket whose reading
    ''' rows fill the grid, and idCliente is written into every new child ticket.
    ''' </summary>
    Private idCliente, idTicket As Long

    ''' <summary>
    ''' Read from the ticket row in CargarFicha, then forced to state 7 by CargarLecturas when no
    ''' line is pending; state 5 decides whether saving is offered and whether Guardar closes the
    ''' form afterwards.
    ''' </summary>
    Private estadoTicket As dcEstadoDocumento
    ''' <summary>
    ''' Makes CargarColumnasContador run its body once per form instance, so reloading after
    ''' Cancelar or Guardar does not add the counter columns a second time.
    ''' </summary>
    Private columnasCargadas As Boolean = False
    ''' <summary>
    ''' Taken from the ticket row; it selects which counter types become columns and which contract
    ''' row GuardarFicha reads after saving.
    ''' </summary>
    Private idCondicionContrato As Long
    ''' <summary>
    ''' Holds one celTipoContador per counter column, keyed by a prefix plus the counter index;
    ''' ValidarFicha, GuardarFicha and ContadoresCapturados loop over it, so it must be filled
    ''' before any of them runs.
    ''' </summary>
    Private tiposContador As Collection
    ''' <summary>
    ''' idOrigen and idAsignado come from the ticket row, and idProceso comes from the first reading
    ''' line in CargarLecturas; all three are copied into each new child ticket.
    ''' </summary>
    Private idOrigen, idProceso, idAsignado As Long
    ''' <summary>
    ''' Subtype of the parent ticket, copied unchanged into the child tickets created by
    ''' GuardarFicha.
    ''' </summary>
    Private subTipoTicket As dcSubTipoObjeto

    '******************************************************************************************************
    '* Cargar                                                                                             *
    '******************************************************************************************************
    '* Descripción general:  Este método se activa cuando se va a cargar la ventana. Carga antes de que
    '*                       se muestre lo que tiene que ver con la estructura de la ventana.
    '* Regresa:              N/A
    '******************************************************************************************************
    Public Overrides Sub Cargar(ByVal mIndice As Long, ByVal mEmpresa As Long, ByVal mIndiceCliente As Long, ByVal mIndiceTicket As Long, ByVal Opcion3 As Long, ByVal Opcion4 As Long, ByVal mTipoObjetoPropietario As dcTipoObjeto, ByVal mLineaFlujoTrabajo As clsLineaFlujoTrabajo)
        '******************************************************************************************************
        MyBase.Cargar(mIndice, mEmpresa, mIndiceCliente, mIndiceTicket, Opcion3, Opcion4, mTipoObjetoPropietario, mLineaFlujoTrabajo)
        ' The ids are stored before PrepararFicha and the tab loading, because CargarFicha and
        ' CargarLecturas build their queries from them.
        idTicket = mIndiceTicket
        idCliente = mIndiceCliente

        ' Index 0 builds only the window chrome, which is the tab button, the toolbar actions and
        ' the popup; the grid content is built later for index 1.
        PrepararFicha(0)

        TerminarCarga(False)

        AppGlobals.BuildSidebarPanel(ObtenerPanelCabecera(), 3)

        ' Selects the first tab button, which is the only one PrepararFicha(0) adds.
        ObtenerFichas().BotonSeleccionado(False, False) = 1
        ' Fills datosCliente for idCliente, and the next line then hands it to the header panel
        ' control found by name.
        AppGlobals.Variables.MostrarDatosCliente(AppGlobals.Connection, datosCliente, idCliente, False, Empresa, 0)
        AppGlobals.FillClientPanel(ObtenerPanelCabecera().Controls(StringTable.GetString(-943674371)), datosCliente)

        OcultarConfig()

        TituloVentana()

    End Sub

    ''' <summary>
    ''' Cargando stays True while the tab is prepared and loaded, so Texto_TextChanged ignores
    ''' changes made by the code; the base handler runs last, once the content is ready.
    ''' </summary>
    Protected Overrides Sub FichaClick(ByVal mBoton As String, ByVal IndiceContenido As Long, ByRef Cancelar As Boolean)
        Cargando = True
        PrepararFicha(IndiceContenido)
        CargarFicha(IndiceContenido)
        Cargando = False
        MyBase.FichaClick(mBoton, IndiceContenido, Cancelar)
    End Sub

    ''' <summary>
    ''' Index 0 sets up the window-wide controls, and any other index builds that tab's grid columns
    ''' once, guarded by BotonPreparado.
    ''' </summary>
    Private Sub PrepararFicha(ByVal indiceContenido As Long)
        Dim fichas As objFichas.Fichas
        If indiceContenido = 0 Then
            BotonGeneral()
            ' The tab button is added only when none exist, so calling this method again does not
            ' duplicate it.
            If ObtenerFichas().TotalBotones = 0 Then
                fichas = ObtenerFichas()
                AppGlobals.AddToolStripButtonFor(Nombre, fichas, StringTable.GetString(-943674868), 1, StringTable.GetString(-943674868), String.Empty, 1, Nothing, Nothing, 1)
                EstablecerFichas(fichas)
            End If
            ' The three action buttons (ids 1, 2 and 3) all go to BarraBotonClick; their names are
            ' the cases in BotonClick, which open the ticket, open the reading and fetch service
            ' readings.
            AppGlobals.AddToolStripSeparator(ToolStripActions, StringTable.GetString(-943639449), String.Empty)
            AppGlobals.AddToolStripButton(Nombre, ToolStripActions, StringTable.GetString(-943529852), 1, StringTable.GetString(-943682526), String.Empty, 0, AddressOf BarraBotonClick, String.Empty, 1)
            AppGlobals.AddToolStripButton(Nombre, ToolStripActions, StringTable.GetString(-943643106), 2, StringTable.GetString(-943682526), String.Empty, 0, AddressOf BarraBotonClick, String.Empty, 1)
            AppGlobals.AddToolStripButton(Nombre, ToolStripActions, StringTable.GetString(-943621922), 3, String.Empty, String.Empty, 0, AddressOf BarraBotonClick, String.Empty, 1)

            ' Saving stays hidden until CargarFicha has read the ticket state; through the
            ' MostrarGuardar override this also locks the grid.
            MostrarGuardar(False)

            accBoton.Tag = String.Empty
            TextPopupValue.BackColor = Color.White

            ' The popup is re-parented into PanelCapture and brought to the front, so that
            ' Capture_BotonAplicado can center it over the grid.
            PanelPopup.BackColor = AppGlobals.ColorPalette.FondoMarco
            PanelPopup.ForeColor = AppGlobals.ColorPalette.TextoMarco
            PanelPopup.Parent = PanelCapture
            PanelPopup.BringToFront()
            LogoTipoObjeto(dcTipoObjeto.TicketServicio, 2)
        Else
            ' Building each tab's columns only once prevents duplicate columns when the user
            ' returns to the tab.
            If ObtenerFichas().BotonPreparado(indiceContenido) = True Then Exit Sub
            ObtenerFichas().BotonPreparado(indiceContenido) = True
            Select Case indiceContenido
                Case 1
                    With Capture
                        If .Cargado = False Then
                            ' Iniciar runs only on the first preparation; the grid keeps its setup
                            ' for the life of the form.
                            .Iniciar(My.Application.Info, LicenseManager.LicenseEdition, AppGlobals.Variables.FuenteReporteNormal, AppGlobals.Variables.FuenteReporteTitulo, 26)
                        End If
                        ' Drawing is suspended while the eight fixed columns are added, and only
                        ' when the grid has no columns yet.
                        If .TotalColumnas = 0 Then
                            .Dibujar = False
                            .AgregarColumna(StringTable.GetString(-943519284), AppGlobals.Languages.MensajePantallaReferencia(Nombre, StringTable.GetString(-943650629), 1, String.Empty), 70, CType(2, objCaptura.Captura.celTipoCampo), CType(0, objCaptura.Captura.celEditable), 0, HorizontalAlignment.Right, CType(1, objCaptura.Captura.celOpcional), 0)
                            .AgregarColumna(StringTable.GetString(-943692287), AppGlobals.Languages.MensajePantallaReferencia(Nombre, StringTable.GetString(-943650629), 2, String.Empty), 150, CType(2, objCaptura.Captura.celTipoCampo), CType(0, objCaptura.Captura.celEditable), 0, HorizontalAlignment.Left, CType(1, objCaptura.Captura.celOpcional), 0)
                            .AgregarColumna(StringTable.GetString(-943692250), AppGlobals.Languages.MensajePantallaReferencia(Nombre, StringTable.GetString(-943650629), 3, String.Empty), 120, CType(2, objCaptura.Captura.celTipoCampo), CType(0, objCaptura.Captura.celEditable), 0, HorizontalAlignment.Left, CType(1, objCaptura.Captura.celOpcional), 0)
                            .AgregarColumna(StringTable.GetString(-943519276), AppGlobals.Languages.MensajePantallaReferencia(Nombre, StringTable.GetString(-943650629), 8, String.Empty), 70, CType(2, objCaptura.Captura.celTipoCampo), CType(0, objCaptura.Captura.celEditable), 0, HorizontalAlignment.Right, CType(1, objCaptura.Captura.celOpcional), 0)
                            ' The reading-text column is added with width 0 and editable mode 4;
                            ' its cell button opens the text popup handled in
                            ' Capture_BotonAplicado.
                            .AgregarColumna(StringTable.GetString(-943654078), AppGlobals.Languages.MensajePantallaReferencia(Nombre, StringTable.GetString(-943650629), 4, String.Empty), 0, CType(2, objCaptura.Captura.celTipoCampo), CType(4, objCaptura.Captura.celEditable), 0, HorizontalAlignment.Left, CType(1, objCaptura.Captura.celOpcional), 0)
                            ' The date column uses field type 7; its button opens the date picker
                            ' through SeleccionarFecha, and the two columns after it open the
                            ' staff and contact selections.
                            .AgregarColumna(StringTable.GetString(-943706139), AppGlobals.Languages.MensajePantallaReferencia(Nombre, StringTable.GetString(-943650629), 5, String.Empty), 100, CType(7, objCaptura.Captura.celTipoCampo), CType(1, objCaptura.Captura.celEditable), 0, HorizontalAlignment.Left, CType(1, objCaptura.Captura.celOpcional), 0)
                            .AgregarColumna(StringTable.GetString(-943579036), AppGlobals.Languages.MensajePantallaReferencia(Nombre, StringTable.GetString(-943650629), 6, String.Empty), 150, CType(2, objCaptura.Captura.celTipoCampo), CType(1, objCaptura.Captura.celEditable), 0, HorizontalAlignment.Left, CType(1, objCaptura.Captura.celOpcional), 0)
                            .AgregarColumna(StringTable.GetString(-943692235), AppGlobals.Languages.MensajePantallaReferencia(Nombre, StringTable.GetString(-943650629), 7, String.Empty), 150, CType(2, objCaptura.Captura.celTipoCampo), CType(3, objCaptura.Captura.celEditable), 0, HorizontalAlignment.Left, CType(1, objCaptura.Captura.celOpcional), 0)
                            .Dibujar = True
                        End If
                    End With
            End Select
        End If
    End Sub

    ''' <summary>
    ''' BotonCargado makes loading happen once; Cancelar clears the flag so the next call reloads
    ''' from the database and discards the edits.
    ''' </summary>
    Private Sub CargarFicha(ByVal indiceContenido As Long)
        Dim fila As DataRow
        If ObtenerFichas().BotonCargado(indiceContenido) Then Exit Sub

        Select Case indiceContenido
            Case 1
                ObtenerFichas().BotonModificando(1) = False
                ObtenerFichas().BotonCargado(1) = True
                ' Clears the chosen activity; CargarLecturas then fills it in from the first
                ' reading row whose activity is positive.
                ButtonAccept.Tag = 0
                ButtonAccept.Text = String.Empty

                ' The row is read with Rows(0), so the ticket for idTicket has to exist.
                Using tabla As DataTable = AppGlobals.Connection.Consultar(StringTable.GetString(-943519238) & idTicket, True)
                    fila = tabla.Rows(0)
                    idCondicionContrato = CLng(fila.Item(StringTable.GetString(-943699609)))
                    estadoTicket = CType(CByte(fila.Item(StringTable.GetString(-943687729))), dcEstadoDocumento)
                    idOrigen = CLng(fila.Item(StringTable.GetString(-943656568)))
                    idAsignado = CLng(fila.Item(StringTable.GetString(-943699603)))
                    subTipoTicket = CType(CLng(fila.Item(StringTable.GetString(-943706931))), dcSubTipoObjeto)
                    fila = Nothing
                End Using

                ' The counter columns have to exist before CargarLecturas runs, because it writes
                ' counter values only where Capture.Columnas contains the column.
                CargarColumnasContador()
                CargarLecturas()
                AppGlobals.Functions.BotonVisible(ToolStripActions, StringTable.GetString(-943684645), False, True)

                ' Saving is offered only for state 5. For example, if every line already has a
                ' reading ticket, CargarLecturas has switched estadoTicket to 7 and the save
                ' action stays hidden.
                If estadoTicket = CType(5, dcEstadoDocumento) Then
                    MostrarGuardar(True)
                Else
                    MostrarGuardar(False)
                End If

        End Select

    End Sub

    '******************************************************************************************************
    '* Guardar                                                                                            *
    '******************************************************************************************************
    '* Descripción general:  Valida todos los formularios modificados para almacenar la información en
    '*                       la base de datos.
    '* Regresa:              Falso si hubo un error al validar algún campo
    '******************************************************************************************************
    Protected Overrides Function Guardar() As Boolean
        ' A new record with no edits in tab 1 is not saved.
        If Nuevo And Not ObtenerFichas().BotonModificando(1) Then Return False
        ' Validation runs before any statement is executed, so a rejected line leaves the database
        ' untouched.
        If ValidarFicha(1) = False Then Return False

        Espera_Guardar(True)
        ' One statement runs before the writes. If GuardarFicha reports failure, a different
        ' statement runs and the waiting state is cleared; on success a third statement runs
        ' before the form is updated.
        AppGlobals.Connection.Ejecutar(StringTable.GetString(-943703920), False)

        If GuardarFicha(1) = False Then
            AppGlobals.Connection.Ejecutar(StringTable.GetString(-943712770), False)
            Espera_Guardar(False)
            Return False
        End If

        AppGlobals.Connection.Ejecutar(StringTable.GetString(-943708796), False)

        ' Tells the base form the record was saved, passing Indice and the Nuevo flag, before the
        ' modifying flag is cleared.
        Guardado(Indice, Nuevo)
        Espera_Guardar(False)

        ObtenerFichas().BotonModificando(1) = False
        MostrarGuardar(False)
        AppGlobals.DisposeTrackersNamed(StringTable.GetString(-943639994))

        ' With the ticket still in state 5 the form closes after saving; otherwise the grid is
        ' reloaded so the saved lines show their new tickets and locked cells.
        If estadoTicket = CType(5, dcEstadoDocumento) Then
            Me.Close()
        Else
            CargarLecturas()
        End If

        Return MyBase.Guardar
    End Function

    '******************************************************************************************************
    '* Guardar_Validar                                                                                    *
    '******************************************************************************************************
    '* Descripción general:   Verifica si se pueden guardar las lecturas. Si se puede guardar, devuelve
    '*                        TRUE. En caso de que se detecte algún error, muestra el tipo de error y
    '*                        devuelve FALSE.
    '* Regresa:                
    '******************************************************************************************************
    Private Function ValidarFicha(ByVal indiceContenido As Long) As Boolean
        Dim linea As objCaptura.Captura.capLinea

        ' An unmodified tab passes validation without any checks.
        If ObtenerFichas().BotonModificando(indiceContenido) = False Then Return True
        Select Case indiceContenido
            Case 1
                '001: Verificar campos requeridos
                If CLng(ButtonAccept.Tag) = 0 Then
                    MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Nombre, StringTable.GetString(-943717423), 1, String.Empty), MsgBoxStyle.Information, StringTable.GetString(-943712925))
                    Return False
                End If
                '002 Recorremos las lineas Verificar campos requeridos
                Capture.AplicarUltimoValor()
                ' Becomes False when a line is incomplete under a counter type that does not
                ' permit a lower counter; after the loop the user is asked whether to continue.
                Dim todosValidos As Boolean = True
                For Each tipo As celTipoContador In tiposContador
                    ' Counter types with PermitirContadorMenor = 0 are checked against stored
                    ' history with VerificarContador, and the first rejected line stops saving
                    ' with message 2, a red cell and that line selected.
                    If tipo.PermitirContadorMenor = 0 Then
                        For Each linea In Capture.Lineas
                            ' The cell background is reset first so that a mark left by an earlier
                            ' failed attempt is cleared once the value is accepted.
                            linea.ColorFondoCelda(StringTable.GetString(-943679553) & tipo.Indice) = Color.Transparent
                            ' A line is complete when it has a staff index above 0, either a
                            ' contact index above 0 or a non-empty contact name, and all
                            ' applicable counters captured; a typed contact has index -1, so only
                            ' its name counts.
                            Dim conPersonal As Boolean = linea.Adicional(StringTable.GetString(-943579036)) > 0
                            Dim conContacto As Boolean = linea.Adicional(StringTable.GetString(-943692235)) > 0
                            Dim conNombreContacto As Boolean = linea.Valor(StringTable.GetString(-943692235)) IsNot Nothing AndAlso CStr(linea.Valor(StringTable.GetString(-943692235))).Length > 0
                            If conPersonal And (conContacto Or conNombreContacto) And ContadoresCapturados(linea.Index) Then
                                ' Passes the serial index, counter type, reading date and value;
                                ' Continue For moves to the next line when the counter is
                                ' accepted.
                                If AppGlobals.Connection.VerificarContador(linea.Adicional(StringTable.GetString(-943692287)), tipo.Indice, CDate(linea.Valor(StringTable.GetString(-943706139))), CDec(linea.Valor(StringTable.GetString(-943679553) & tipo.Indice)), CType(2, srTipoContadorAplicado), 0) Then Continue For
                                MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Nombre, StringTable.GetString(-943717423), 2, String.Empty), MsgBoxStyle.Information, StringTable.GetString(-943712925))
                                linea.ColorFondoCelda(StringTable.GetString(-943679553) & tipo.Indice) = AppGlobals.ColorPalette.ProcesoDenegado(False)
                                Capture.LineaSeleccionada = linea.Index
                                Return False
                            Else
                                todosValidos = False
                            End If
                        Next
                    Else
                        ' Counter types that permit a lower value are only checked for a missing
                        ' value in a cell that is still editable on a complete line, which gives
                        ' message 5.
                        For Each linea In Capture.Lineas
                            Dim conPersonal As Boolean = linea.Adicional(StringTable.GetString(-943579036)) > 0
                            Dim conContacto As Boolean = linea.Adicional(StringTable.GetString(-943692235)) > 0
                            Dim conNombreContacto As Boolean = linea.Valor(StringTable.GetString(-943692235)) IsNot Nothing AndAlso CStr(linea.Valor(StringTable.GetString(-943692235))).Length > 0
                            If conPersonal And (conContacto Or conNombreContacto) And ContadoresCapturados(linea.Index) Then
                                If linea.Valor(StringTable.GetString(-943679553) & tipo.Indice) Is Nothing And Not linea.CeldaEditable(StringTable.GetString(-943679553) & tipo.Indice) = CType(0, objCaptura.Captura.celEditable) Then
                                    MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Nombre, StringTable.GetString(-943717423), 5, String.Empty), MsgBoxStyle.Information, StringTable.GetString(-943712925))
                                    linea.ColorFondoCelda(StringTable.GetString(-943679553) & tipo.Indice) = AppGlobals.ColorPalette.ProcesoDenegado(False)
                                    Capture.LineaSeleccionada = linea.Index
                                    Return False
                                End If
                            End If
                        Next
                    End If
                Next

                If todosValidos = False Then
                    ' The question defaults to No (DefaultButton2), and the answer is also kept in
                    ' AppGlobals.LastMsgBoxResult; No cancels the save.
                    AppGlobals.LastMsgBoxResult = MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Nombre, StringTable.GetString(-943717423), 4, String.Empty), MsgBoxStyle.YesNo Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2, StringTable.GetString(-943712925))
                    If AppGlobals.LastMsgBoxResult = MsgBoxResult.No Then Return False
                End If

        End Select
        Return True
    End Function

    Private Function GuardarFicha(ByVal indiceContenido As Long) As Boolean
        Dim fila As DataRow
        Dim fechaLectura As DateTime
        Dim filaContador As DataRow
        Dim filaServicio As DataRow
        Dim filaLectura As DataRow
        Dim numeroSerie As celNumeroSerieServicio
        Dim seriesGuardadas As Collection
        Dim filaFolio As DataRow
        Dim fechaLinea As DateTime
        Dim filasContador() As DataRow
        Dim filaCondicion As DataRow
        Dim estado As dcEstadoDocumento
        Dim fechaCondicion As DateTime
        Dim indiceCondicion As Long
        Dim linea As objCaptura.Captura.capLinea
        Dim consecutivo As Long
        Dim indiceFolio As Long
        Dim indiceSerie As Long

        ' An unmodified tab writes nothing.
        If ObtenerFichas().BotonModificando(indiceContenido) = False Then Return True
        Select Case indiceContenido
            Case 1
                AppGlobals.Connection.HoraServidor()
                ' Collects the serial-number objects of lines that created a new ticket; they are
                ' passed on together after the loop and disposed there.
                seriesGuardadas = New Collection
                For Each linea In Capture.Lineas
                    Dim conPersonal As Boolean = linea.Adicional(StringTable.GetString(-943579036)) > 0
                    Dim conContacto As Boolean = linea.Adicional(StringTable.GetString(-943692235)) > 0
                    Dim conNombreContacto As Boolean = linea.Valor(StringTable.GetString(-943692235)) IsNot Nothing AndAlso CStr(linea.Valor(StringTable.GetString(-943692235))).Length > 0
                    ' The same completeness test as in ValidarFicha; incomplete lines are skipped
                    ' silently, since the user already agreed to continue.
                    If conPersonal And (conContacto Or conNombreContacto) And ContadoresCapturados(linea.Index) Then
                        Dim nuevoTicket As Boolean = False
                        ' CargarLecturas puts -1 in the ticket column for lines without a reading
                        ' ticket, and only those lines get a new ticket number and the follow-up
                        ' updates.
                        If linea.Adicional(StringTable.GetString(-943519276)) = -1 Then
                            nuevoTicket = True
                        Else
                            nuevoTicket = False
                        End If
                        '002 Crear el ticket
                        If nuevoTicket Then
                            ' Takes the last code plus one and keeps incrementing until
                            ' GuardarCodigoEntidad accepts it. For example, with last code 41 it
                            ' tries 42, then 43 if 42 is refused. The number is also passed to
                            ' AvanzarFlujo as the folio.
                            consecutivo = AppGlobals.Connection.CodigoEntidad(dcTipoObjeto.TicketServicio, Empresa, False, String.Empty, String.Empty, indiceSerie, CType(0, dcTipoFolio), 0) + 1
                            Do Until AppGlobals.Connection.GuardarCodigoEntidad(dcTipoObjeto.TicketServicio, Empresa, String.Empty, consecutivo)
                                consecutivo += 1
                            Loop
                        End If

                        '003 Buscar si existe el folio
                        Using tablaFolio As DataTable = AppGlobals.Connection.Consultar(StringTable.GetString(-943643968) & linea.Adicional(StringTable.GetString(-943692287)), True)
                            ' When no folio row is found, indiceFolio is set to 0 for this line.
                            If tablaFolio.Rows.Count > 0 Then
                                filaFolio = tablaFolio.Rows(0)
                                indiceFolio = CLng(filaFolio.Item(StringTable.GetString(-943717558)))
                                filaFolio = Nothing
                            Else
                                indiceFolio = 0
                            End If
                        End Using

                        '003 Fecha del contador
                        fechaLinea = CDate(linea.Objeto)
                        fechaLectura = CDate(linea.Valor(StringTable.GetString(-943706139)))

                        ' Queried by the line's ticket index; for a new line a fresh row is added
                        ' instead of reading Rows(0).
                        Using tablaTicket As DataTable = AppGlobals.Connection.Consultar(StringTable.GetString(-943639809) & linea.Adicional(StringTable.GetString(-943519276)), StringTable.GetString(-943681577), True, True)
                            If nuevoTicket = True Then
                                fila = tablaTicket.NewRow
                                tablaTicket.Rows.Add(fila)
                                ' Defaults are applied right after the row is added, so the
                                ' explicit values below override them.
                                AppGlobals.Connection.ValoresPredeterminados(tablaTicket, fila)
                                fila.Item(StringTable.GetString(-943717296)) = Empresa
                                fila.Item(StringTable.GetString(-943716875)) = idCliente
                                fila.Item(StringTable.GetString(-943700982)) = indiceFolio
                                fila.Item(StringTable.GetString(-943717850)) = dcTipoObjeto.TicketServicio
                                fila.Item(StringTable.GetString(-943715989)) = String.Empty
                                fila.Item(StringTable.GetString(-943715995)) = consecutivo
                                fila.Item(StringTable.GetString(-943714849)) = dcTipoObjeto.Cliente
                                fila.Item(StringTable.GetString(-943706937)) = fechaLinea
                                fila.Item(StringTable.GetString(-943716328)) = fechaLinea.Date
                                fila.Item(StringTable.GetString(-943704759)) = AppGlobals.FormatDateText(fechaLinea)
                                fila.Item(StringTable.GetString(-943665329)) = LicenseManager.CurrentUser.ID
                                fila.Item(StringTable.GetString(-943704649)) = LicenseManager.CurrentUser.Nombre
                                fila.Item(StringTable.GetString(-943656568)) = idOrigen
                                fila.Item(StringTable.GetString(-943656548)) = idTicket
                                fila.Item(StringTable.GetString(-943640443)) = linea.Adicional(StringTable.GetString(-943692287))
                                fila.Item(StringTable.GetString(-943640437)) = linea.Adicional(StringTable.GetString(-943692250))
                                ' New child tickets start in state 3 and are linked to the parent
                                ' through idTicket; the reading line ID is stored in three of
                                ' their fields.
                                fila.Item(StringTable.GetString(-943687729)) = CType(3, dcEstadoDocumento)
                                fila.Item(StringTable.GetString(-943699599)) = idProceso
                                fila.Item(StringTable.GetString(-943704795)) = fechaLectura
                                fila.Item(StringTable.GetString(-943693843)) = fechaLectura.Date
                                fila.Item(StringTable.GetString(-943694227)) = AppGlobals.FormatDateText(fechaLectura)
                                fila.Item(StringTable.GetString(-943699579)) = linea.ID
                                fila.Item(StringTable.GetString(-943699129)) = linea.ID
                                fila.Item(StringTable.GetString(-943665947)) = dcTipoObjeto.LecturaContador
                                fila.Item(StringTable.GetString(-943687676)) = indiceSerie
                                fila.Item(StringTable.GetString(-943699603)) = idAsignado
                                fila.Item(StringTable.GetString(-943699609)) = idCondicionContrato
                                fila.Item(StringTable.GetString(-943706931)) = subTipoTicket
                                fila.Item(StringTable.GetString(-943640417)) = linea.ID
                            Else
                                fila = tablaTicket.Rows(0)
                            End If

                            ' These fields are written for new and existing tickets alike, so
                            ' editing a line that was already saved updates its staff, reading
                            ' text, activity, contact and dates.
                            fila.Item(StringTable.GetString(-943700673)) = linea.Adicional(StringTable.GetString(-943579036))
                            fila.Item(StringTable.GetString(-943714839)) = linea.Valor(StringTable.GetString(-943654078))
                            fila.Item(StringTable.GetString(-943693849)) = CLng(ButtonAccept.Tag)
                            ' A contact index of -1 marks a typed name with no contact record; it
                            ' is stored as 0, and the name goes in the next field.
                            If linea.Adicional(StringTable.GetString(-943692235)) = -1 Then
                                fila.Item(StringTable.GetString(-943689321)) = 0
                            Else
                                fila.Item(StringTable.GetString(-943689321)) = linea.Adicional(StringTable.GetString(-943692235))
                            End If
                            fila.Item(StringTable.GetString(-943715876)) = linea.Valor(StringTable.GetString(-943692235))
                            fila.Item(StringTable.GetString(-943715924)) = fechaLectura
                            fila.Item(StringTable.GetString(-943694197)) = fechaLectura.Date
                            fila.Item(StringTable.GetString(-943637230)) = AppGlobals.FormatDateText(fechaLectura)
                            fila.Item(StringTable.GetString(-943687687)) = fechaLectura
                            fila.Item(StringTable.GetString(-943687693)) = fechaLectura

                            ' After the save the row's key is copied back into the line, so the
                            ' counter query, the reading update and AvanzarFlujo use the real
                            ' ticket index, and a repeated save treats the line as existing.
                            AppGlobals.Connection.Guardar(StringTable.GetString(-943681577), True)
                            linea.Adicional(StringTable.GetString(-943519276)) = CLng(fila.Item(StringTable.GetString(-943717056)))
                        End Using

                        ' Gathers the serial, the contract and the reading day, plus one entry per
                        ' counter type captured below, for ServiceEventProcessor.
                        numeroSerie = New celNumeroSerieServicio(linea.Adicional(StringTable.GetString(-943692287)), String.Empty, String.Empty)
                        numeroSerie.IndiceCondicionContrato = idCondicionContrato
                        numeroSerie.FechaContador = fechaLectura.Date
                        ' Loads the existing counter rows for this serial and this ticket, so each
                        ' counter type is either updated or inserted.
                        Using tablaContadores As DataTable = AppGlobals.Connection.Consultar(StringTable.GetString(-943637204) & linea.Adicional(StringTable.GetString(-943692287)) & StringTable.GetString(-943644780) & linea.Adicional(StringTable.GetString(-943519276)), StringTable.GetString(-943681577), False, True)
                            '005 Si existe el contador, actualizarlo; si no existe, crearlo
                            For Each tipo As celTipoContador In tiposContador
                                ' Only counter types flagged 1 on this line are written;
                                ' CargarLecturas sets that flag when the serial has that counter.
                                If linea.Adicional(StringTable.GetString(-943679553) & tipo.Indice) = 1 Then
                                    numeroSerie.AgregarTipoContador(tipo.Indice)

                                    ' A new counter row is created when the type has none;
                                    ' otherwise the first matching row is updated.
                                    filasContador = tablaContadores.Select(StringTable.GetString(-943637144) & tipo.Indice)
                                    If filasContador.Length = 0 Then
                                        filaContador = tablaContadores.NewRow
                                        tablaContadores.Rows.Add(filaContador)
                                        AppGlobals.Connection.ValoresPredeterminados(tablaContadores, filaContador)
                                        filaContador.Item(StringTable.GetString(-943717296)) = linea.Adicional(StringTable.GetString(-943692287))
                                        filaContador.Item(StringTable.GetString(-943716875)) = linea.ID
                                        filaContador.Item(StringTable.GetString(-943700982)) = linea.Adicional(StringTable.GetString(-943519276))
                                        filaContador.Item(StringTable.GetString(-943662848)) = tipo.Indice
                                        filaContador.Item(StringTable.GetString(-943718184)) = fechaLectura
                                        filaContador.Item(StringTable.GetString(-943714849)) = fechaLectura.Date
                                        filaContador.Item(StringTable.GetString(-943714839)) = AppGlobals.FormatDateText(fechaLectura)
                                        filaContador.Item(StringTable.GetString(-943714845)) = CType(2, srTipoContadorAplicado)
                                        filaContador.Item(StringTable.GetString(-943656604)) = idAsignado
                                    Else
                                        filaContador = filasContador(0)
                                    End If
                                    filaContador.Item(StringTable.GetString(-943715989)) = linea.Valor(StringTable.GetString(-943679553) & tipo.Indice)
                                    filaContador.Item(StringTable.GetString(-943714819)) = linea.Valor(StringTable.GetString(-943679553) & tipo.Indice)
                                    filaContador.Item(StringTable.GetString(-943696601)) = 1

                                    ' Each counter is saved and then re-sequenced with
                                    ' OrdenarContadores for its serial and type; the final Guardar
                                    ' after the loop uses the True argument.
                                    AppGlobals.Connection.Guardar(StringTable.GetString(-943681577), False)
                                    AppGlobals.Connection.OrdenarContadores(linea.Adicional(StringTable.GetString(-943692287)), tipo.Indice, CType(2, srTipoContadorAplicado))
                                    filaContador = Nothing
                                End If
                            Next
                            AppGlobals.Connection.Guardar(StringTable.GetString(-943681577), True)
                        End Using

                        ' Only lines that created a new ticket update the service and reading
                        ' rows, advance the workflow and are queued; for existing tickets the
                        ' serial object is disposed at once.
                        If nuevoTicket Then
                            Using tablaServicio As DataTable = AppGlobals.Connection.Consultar(StringTable.GetString(-943519645) & idTicket, StringTable.GetString(-943637084), True, True)
                                filaServicio = tablaServicio.Rows(0)
                                ' The service's first-reading fields are replaced when no line is
                                ' recorded yet (0) or the new date is earlier. For example, with
                                ' day 10 stored and a reading on day 8, day 8 and this line's ID
                                ' are stored; the last-reading field only moves forward.
                                If CLng(filaServicio.Item(StringTable.GetString(-943699573))) = 0 Or CDate(filaServicio.Item(StringTable.GetString(-943715924))) > fechaLectura Then
                                    filaServicio.Item(StringTable.GetString(-943715924)) = fechaLectura
                                    filaServicio.Item(StringTable.GetString(-943694197)) = fechaLectura.Date
                                    filaServicio.Item(StringTable.GetString(-943637230)) = AppGlobals.FormatDateText(fechaLectura)
                                    filaServicio.Item(StringTable.GetString(-943699573)) = linea.ID
                                End If
                                If CDate(filaServicio.Item(StringTable.GetString(-943687693))) < fechaLectura Then
                                    filaServicio.Item(StringTable.GetString(-943687693)) = fechaLectura
                                End If
                                filaServicio = Nothing
                                AppGlobals.Connection.Guardar(StringTable.GetString(-943637084), True)
                            End Using

                            ' The reading row is moved to state 7 and linked to the new ticket;
                            ' its staff field is filled only when it is still 0.
                            Using tablaLectura As DataTable = AppGlobals.Connection.Consultar(StringTable.GetString(-943519577) & linea.ID, StringTable.GetString(-943637440), True, True)
                                '004 Cambiar el estado y folio, si no existe
                                filaLectura = tablaLectura.Rows(0)
                                If CLng(filaLectura.Item(StringTable.GetString(-943700673))) = 0 Then filaLectura.Item(StringTable.GetString(-943700673)) = linea.Adicional(StringTable.GetString(-943579036))
                                filaLectura.Item(StringTable.GetString(-943693849)) = CLng(ButtonAccept.Tag)
                                filaLectura.Item(StringTable.GetString(-943687729)) = CType(7, dcEstadoDocumento)
                                filaLectura.Item(StringTable.GetString(-943704795)) = fechaLectura
                                filaLectura.Item(StringTable.GetString(-943693843)) = fechaLectura.Date
                                filaLectura.Item(StringTable.GetString(-943694227)) = AppGlobals.FormatDateText(fechaLectura)
                                filaLectura.Item(StringTable.GetString(-943715924)) = fechaLectura
                                filaLectura.Item(StringTable.GetString(-943694197)) = fechaLectura.Date
                                filaLectura.Item(StringTable.GetString(-943637230)) = AppGlobals.FormatDateText(fechaLectura)
                                filaLectura.Item(StringTable.GetString(-943687687)) = fechaLectura
                                filaLectura.Item(StringTable.GetString(-943687693)) = fechaLectura
                                filaLectura.Item(StringTable.GetString(-943699573)) = linea.Adicional(StringTable.GetString(-943519276))
                                filaLectura.Item(StringTable.GetString(-943665152)) = 1
                                AppGlobals.Connection.Guardar(StringTable.GetString(-943637440), True)
                            End Using

                            ' Counts the parent's reading rows that are still pending, and runs a
                            ' statement on the parent ticket only when that count is 0.
                            Using tablaPendientes As DataTable = AppGlobals.Connection.Consultar(StringTable.GetString(-943636692) & idTicket & StringTable.GetString(-943708889) & dcTipoObjeto.LecturaContador & StringTable.GetString(-943636616), True)
                                If CLng(tablaPendientes.Rows(0).Item(StringTable.GetString(-943711212))) = 0 Then
                                    AppGlobals.Connection.Ejecutar(StringTable.GetString(-943636595) & idTicket & StringTable.GetString(-943703518), False)
                                End If
                            End Using

                            ' Moves this reading's workflow onto the new ticket, using the
                            ' consecutive number as the folio text.
                            AvanzarFlujo(linea.ID, linea.Adicional(StringTable.GetString(-943519276)), fechaLectura, consecutivo)
                            seriesGuardadas.Add(numeroSerie)
                        Else
                            numeroSerie.Dispose()
                        End If
                    End If
                Next
                ' All series saved in this pass are handed over in one call, after every line has
                ' been written.
                ServiceEventProcessor.ProcessServiceReadings(Empresa, seriesGuardadas, AppGlobals.Connection)
                For Each serieGuardada As celNumeroSerieServicio In seriesGuardadas
                    ' The contract row is the same for each series, since idCondicionContrato does
                    ' not change during the loop.
                    Using tablaCondicion As DataTable = AppGlobals.Connection.Consultar(StringTable.GetString(-943636964) & idCondicionContrato, True)
                        filaCondicion = tablaCondicion.Rows(0)
                        fechaCondicion = CDate(filaCondicion.Item(StringTable.GetString(-943714845)))
                        indiceCondicion = CLng(filaCondicion.Item(StringTable.GetString(-943662848)))
                        filaCondicion = Nothing
                    End Using

                    ' estado starts at 8 before EstadoDocumento runs with the contract date; the
                    ' customer rotation is assigned only if estado equals 10 afterwards.
                    estado = CType(8, dcEstadoDocumento)
                    AppGlobals.Variables.EstadoDocumento(AppGlobals.Connection, estado, String.Empty, Nothing, Nothing, fechaCondicion, idCondicionContrato)
                    If estado = CType(10, dcEstadoDocumento) Then
                        ClientRotationService.AsignarRotacionCliente(Empresa, CType(7, flFlujoTrabajo), CType(7, grRotacionCliente), idCliente, indiceCondicion, String.Empty, AppGlobals.Connection)
                    End If
                    serieGuardada.Dispose()
                Next
                ' The collection is emptied after each series object is disposed.
                seriesGuardadas.Clear()
        End Select

        Return True
    End Function
    ''' <summary>
    ''' Left empty, so nothing happens on modify; edits are tracked through the grid events, which
    ''' set BotonModificando.
    ''' </summary>
    Protected Overrides Sub Modificar(ByVal IndiceContenido As Long)

    End Sub

    '******************************************************************************************************
    '* Cancelar                                                                                           *
    '******************************************************************************************************
    '* Descripción general:   Cancela la modificación de la información
    '* Regresa:                
    '******************************************************************************************************
    Protected Overrides Sub Cancelar()

        ' Clearing BotonCargado makes CargarFicha reload the lines from the database, which drops
        ' unsaved edits; the counter columns stay because of columnasCargadas.
        If ObtenerFichas().BotonModificando(1) Then
            ObtenerFichas().BotonCargado(1) = False
            CargarFicha(1)
        End If
        MostrarGuardar(False)
    End Sub

    '******************************************************************************************************
    '* Borrar                                                                                             *
    '******************************************************************************************************
    '* Descripción general:   Borra la información principal.
    '* Regresa:                
    '******************************************************************************************************
    Protected Overrides Sub BorrarPrincipal()
        ' Only delegates to the base implementation.
        MyBase.BorrarPrincipal()
    End Sub

    '******************************************************************************************************
    '* accBotonBarra_Click                                                                                *
    '******************************************************************************************************
    '* Descripción general:   Intercepta el click de los botones de la barra para realizar operaciones
    '*                        especiales de esta pantalla y después pasa el evento a la ventana padre
    '*                        (frmDatos).
    '* Regresa:                
    '******************************************************************************************************
    Protected Overrides Sub BotonClick(ByVal mNombre As String, ByVal IndiceContenido As Long)
        ' Toolbar clicks can arrive after the form is disposed, so they are ignored then.
        If Me.IsDisposed Then Exit Sub
        Select Case mNombre
            Case StringTable.GetString(-943529852)
                ' Needs a selected line; the value passed to AbrirTicket is that line's Adicional
                ' in the second column.
                If Capture.LineaSeleccionada = 0 Then Exit Sub
                AbrirTicket(Capture.Adicional(StringTable.GetString(-943692287), Capture.LineaSeleccionada))
            Case StringTable.GetString(-943643106)
                AbrirLectura()
            Case StringTable.GetString(-943621922)
                ObtenerLecturasServicio()
        End Select
        ' The base handler always runs after the form-specific action.
        MyBase.BotonClick(mNombre, IndiceContenido)
    End Sub

    Private Sub ButtonAccept_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonAccept.Click
        ' The click is ignored while saving is hidden, so the activity cannot change in read-only
        ' mode.
        If GuardarVisible = False Then Exit Sub
        EjecutarBoton(CType(sender, Button).Name)

    End Sub
    '******************************************************************************************************
    '* accBoton_Evento                                                                                    *
    '******************************************************************************************************
    '* Descripción general:   Evento que se activa cuando se oprime uno de los botones de la ventana.
    '* Regresa:                
    '******************************************************************************************************
    Private Sub EjecutarBoton(ByVal nombreBoton As String)
        If GuardarVisible = False Then Exit Sub

        Dim seleccion As Collection = New Collection
        Dim filtro As String

        Select Case nombreBoton
            Case StringTable.GetString(-943639158)
                ' The activity list is filtered by the current workflow step, which CargarLecturas
                ' sets from the first line; without a workflow line nothing opens.
                If LineaFlujoTrabajo Is Nothing Then
                    Exit Sub
                End If
                ' The filter is a prefix, then one separator plus index for each row returned,
                ' then a suffix. For example, rows 4 and 7 give prefix, separator 4, separator 7,
                ' suffix.
                filtro = StringTable.GetString(-943657976)
                Using tabla As DataTable = AppGlobals.Connection.Consultar(StringTable.GetString(-943638058) & LineaFlujoTrabajo.IndicePasoFlujoTrabajo & StringTable.GetString(-943670263) & 11 & StringTable.GetString(-943708889) & 9 & StringTable.GetString(-943660922) & 17 & StringTable.GetString(-943660867), True)
                    For Each fila As DataRow In tabla.Rows
                        filtro = filtro & StringTable.GetString(-943717017) & CStr(fila.Item(StringTable.GetString(-943716875)))
                    Next
                End Using
                filtro = filtro & StringTable.GetString(-943695351)

                ' Selection type 28 with option 1 preselects the current activity; the choice
                ' comes back through SeleccionRealizada option 1.
                AppGlobals.General.SeleccionGeneral(AddressOf GeneralHabilitado, CType(28, tsgTipoSeleccion), Empresa, 0, CLng(ButtonAccept.Tag), AddressOf SeleccionRealizada, True, 1, filtro, Nothing, 0, False, String.Empty, String.Empty, Me, Nothing, False)
        End Select

        Do While seleccion.Count > 0
            CType(seleccion(seleccion.Count), celValores).Dispose()
            seleccion.Remove(seleccion.Count)
        Loop

    End Sub

    Private Sub SeleccionRealizada(ByVal indice As Long, ByVal opcion As Integer, ByVal seleccion As Collection, ByRef omitir As Boolean)
        Dim lineaActual As Integer
        Dim valores As DrataLor.Estructuras.celValores

        ' Only the first selected item is used, and an empty selection changes nothing.
        If seleccion.Count = 0 Then Exit Sub
        valores = CType(seleccion(1), celValores)
        lineaActual = Capture.LineaSeleccionada
        ' The option numbers match the values given to SeleccionGeneral: 1 for the activity from
        ' EjecutarBoton, 2 for the staff member and 3 for the contact from Capture_BotonAplicado.
        Select Case opcion
            Case 1
                ButtonAccept.Text = valores.ColN(1)
                ButtonAccept.Tag = valores.Indice
                AppGlobals.Functions.DarFoco(Capture, False)
            Case 2
                Capture.Adicional(StringTable.GetString(-943579036), lineaActual) = valores.Indice
                Capture.Valor(StringTable.GetString(-943579036), lineaActual) = valores.ColN(2)
            Case 3
                Capture.Adicional(StringTable.GetString(-943692235), lineaActual) = valores.Indice
                Capture.Valor(StringTable.GetString(-943692235), lineaActual) = valores.ColN(2)
        End Select
        ' Every accepted selection marks tab 1 modified, so that Guardar validates and writes it.
        ObtenerFichas().BotonModificando(1) = True
        valores = Nothing
    End Sub
    Protected Overrides Sub Texto_GotFocus(ByVal sender As Object, ByVal e As EventArgs)
        MyBase.Texto_GotFocus(sender, e)
        Dim texto As TextBox = CType(sender, TextBox)

        ' One named text box gets its caret at the start with nothing selected; others select all
        ' their text unless read-only, and every focus hides accBoton.
        Select Case texto.Name
            Case StringTable.GetString(-943649889)
                texto.Select(0, 0)
                accBoton.Hide()
            Case Else
                If texto.ReadOnly Then
                    texto.Select(0, 0)
                Else
                    texto.SelectAll()
                End If
                texto.BackColor = System.Drawing.Color.White
                accBoton.Hide()

        End Select
    End Sub

    Protected Overrides Sub Texto_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        MyBase.Texto_TextChanged(sender, e)
        Dim texto As TextBox

        texto = CType(sender, TextBox)
        ' Changes made while loading, while a field is being modified, in read-only boxes or in
        ' untagged boxes are ignored; no per-field handling follows.
        If ModificandoCampo Or texto.ReadOnly Or Cargando Or Cargado = False Or texto.Tag Is Nothing Then Exit Sub
        Select Case texto.Name

        End Select
    End Sub
    Protected Overrides Function AplicacionTecla(ByVal mControl As System.Windows.Forms.Control, ByVal keydata As System.Windows.Forms.Keys) As Boolean
        Select Case keydata
            ' While the popup is open, Enter applies the text and Escape cancels; both keys are
            ' consumed so the grid does not act on them.
            Case Keys.Enter, Keys.Escape
                If PanelPopup.Visible Then
                    Select Case keydata
                        Case Keys.Enter
                            AplicarComentario()
                            Return True
                        Case Keys.Escape
                            CerrarComentario(True)
                            Return True
                    End Select
                End If
        End Select
        Select Case keydata
            Case Keys.Enter
                ' Outside the popup, Enter on one named control runs EjecutarBoton when saving is
                ' visible; every other key goes to the base handler.
                If ActiveControl IsNot Nothing Then
                    With ActiveControl
                        Select Case .Name
                            Case StringTable.GetString(-943671023)
                                If GuardarVisible Then
                                    EjecutarBoton(.Name)
                                    Return True
                                End If
                        End Select
                    End With
                End If
        End Select
        Return MyBase.AplicacionTecla(mControl, keydata)
    End Function
#Region "Captura"
    Private Sub Capture_BotonAplicado(ByVal origen As objCaptura.Captura, ByVal columna As String, ByVal linea As Integer, ByVal valor As Object, ByRef deshacer As Boolean, ByRef continuar As Boolean, ByVal porTeclado As Boolean) Handles Capture.BotonAplicado
        ' contacts is emptied and its items disposed at the end of every call, whichever column
        ' was clicked.
        Dim contactos As Collection = New Collection, marco As Panel

        Select Case columna
            Case StringTable.GetString(-943654078)
                '*** Toma de lectura
                continuar = False
                marco = PanelPopup
                With marco
                    ' Centers the popup over the grid. For example, a grid at left 10 and width
                    ' 600 with a popup 200 wide gives left 10 + 300 - 100 = 210.
                    .Location = New Point(CInt(origen.Left + origen.Width / 2 - marco.Width / 2), CInt(origen.Top + origen.Height / 2 - marco.Height / 2))
                End With
                marco.Visible = True
                TextPopupValue.Text = CStr(valor)
                ' The popup is read-only when saving is hidden or the date column's Adicional is
                ' 1.
                TextPopupValue.ReadOnly = Not GuardarVisible Or origen.Adicional(StringTable.GetString(-943706139), linea) = 1
                AppGlobals.Functions.DarFoco(TextPopupValue, False)
                marco = Nothing
                ' The grid stays disabled until CerrarComentario re-enables it, so the popup is
                ' the only target for input.
                origen.Enabled = False
            Case StringTable.GetString(-943706139)
                ' A cancelled or disallowed date selection undoes the cell edit and stops further
                ' handling.
                If SeleccionarFecha() = False Then
                    deshacer = True
                    continuar = False
                    Exit Sub
                End If
            Case StringTable.GetString(-943579036)
                ' The staff selection (type 27, option 2) opens on mouse use or when the line has
                ' no staff member; typing over an existing one does not reopen it.
                If origen.Adicional(StringTable.GetString(-943579036), linea) = 0 Or Not porTeclado Then
                    AppGlobals.General.SeleccionGeneral(AddressOf GeneralHabilitado, CType(27, tsgTipoSeleccion), Empresa, 0, Capture.Adicional(StringTable.GetString(-943579036), linea), AddressOf SeleccionRealizada, True, 2, StringTable.GetString(-943658445), Nothing, 0, False, String.Empty, AppGlobals.Variables.MostrarTipoObjeto(CType(26, dcTipoObjeto)), Me, Nothing, False)
                End If
            Case StringTable.GetString(-943692235)
                ' A mouse click or an empty value opens the customer's contact list (option 3), if
                ' it has any contacts; typed text marks the contact as free text with -1.
                If porTeclado = False Or String.IsNullOrEmpty(CStr(valor)) Then
                    AppGlobals.Variables.MostrarContactosCliente(AppGlobals.Connection, contactos, idCliente, dcTipoObjeto.Cliente)
                    If contactos.Count > 0 Then
                        AppGlobals.General.SeleccionGeneral(AddressOf GeneralHabilitado, CType(0, tsgTipoSeleccion), Empresa, 0, 0, AddressOf SeleccionRealizada, True, 3, String.Empty, contactos, 0, False, String.Empty, AppGlobals.Languages.MensajePantallaReferencia(Nombre, StringTable.GetString(-943661079), 0, String.Empty), Me, Nothing, False)
                    End If
                Else : origen.Adicional(StringTable.GetString(-943692235), linea) = -1
                End If
        End Select

        ' Disposes the collected contact items from last to first before releasing the collection.
        Do While contactos.Count > 0
            CType(contactos(contactos.Count), celValores).Dispose()
            contactos.Remove(contactos.Count)
        Loop
    End Sub
    Private Sub Capture_CampoModificado(ByVal origen As objCaptura.Captura, ByVal columna As String, ByVal linea As Integer) Handles Capture.CampoModificado
        ' Any cell edit marks tab 1 modified, and ValidarFicha and GuardarFicha skip the tab
        ' without this flag.
        ObtenerFichas().BotonModificando(1) = True
    End Sub
    Private Sub Capture_Errores(ByVal origen As objCaptura.Captura, ByVal columna As String, ByVal linea As Integer, ByRef valor As Object, ByVal tipoError As objCaptura.Captura.celError) Handles Capture.Errores
        ' The error text is looked up from a system table by the numeric error type.
        MsgBox(AppGlobals.Variables.MostrarSistema(StringTable.GetString(-943662878), CInt(tipoError)), MsgBoxStyle.Information, StringTable.GetString(-943712925))
    End Sub

    Private Sub AbrirCliente()
        ' Opens the customer form for idCliente with option 2 and no owner object type.
        AppGlobals.OpenFormByName(StringTable.GetString(-943669383), Empresa, idCliente, 2, 0, 0, 0, dcTipoObjeto.Ninguno, Nothing, Nothing, Nothing, Nothing, False, 0, 0, 0)

    End Sub
#End Region


    Public Overrides ReadOnly Property Nombre() As String
        Get
            Return StringTable.GetString(-943641120)
        End Get
    End Property

    Private Sub CargarColumnasContador()
        Dim tipo As celTipoContador
        ' Columns are built once per form, since grid columns persist across reloads.
        If columnasCargadas = True Then Exit Sub

        tiposContador = New Collection
        ' The flag is set before the query runs, so the columns are not requested again even if
        ' the query yields no rows.
        columnasCargadas = True
        Using tabla As DataTable = AppGlobals.Connection.Consultar(StringTable.GetString(-943518948) & idCondicionContrato & StringTable.GetString(-943518789), True)
            Dim fila As DataRow

            Capture.Dibujar = False
            ' Each counter type becomes a locked numeric column named prefix plus index, whose ID
            ' is that index, and a matching tiposContador entry; CargarLecturas later unlocks the
            ' cells per line.
            For Each fila In tabla.Rows
                tipo = Nothing
                tipo.Nombre = CStr(fila.Item(StringTable.GetString(-943717029)))
                tipo.Indice = CLng(fila.Item(StringTable.GetString(-943717056)))
                tipo.PermitirContadorMenor = CByte(fila.Item(StringTable.GetString(-943716409)))
                Capture.AgregarColumna(StringTable.GetString(-943679553) & CStr(fila.Item(StringTable.GetString(-943717056))), CStr(fila.Item(StringTable.GetString(-943717029))), 85,
                                CType(6, objCaptura.Captura.celTipoCampo), CType(0, objCaptura.Captura.celEditable), 0, HorizontalAlignment.Right, CType(6, objCaptura.Captura.celOpcional), CLng(fila.Item(StringTable.GetString(-943717056))))
                tiposContador.Add(tipo, StringTable.GetString(-943694192) & CStr(fila.Item(StringTable.GetString(-943717056))))
            Next
            Capture.Dibujar = True
        End Using
    End Sub
    Private Sub CargarLecturas()
        Dim linea As objCaptura.Captura.capLinea
        Dim fila As DataRow
        Dim consulta() As String
        Dim sinPendientes As Boolean
        Dim fechaServidor As DateTime

        ' Reads this ticket's rows of type LecturaContador; each row becomes one grid line whose
        ' ID is the reading index.
        consulta = New String(4) {StringTable.GetString(-943518756), CStr(idTicket), StringTable.GetString(-943709555), CStr(dcTipoObjeto.LecturaContador), StringTable.GetString(-943507985)}
        Using tablaLecturas As DataTable = AppGlobals.Connection.Consultar(String.Concat(consulta), True)
            Capture.Dibujar = False
            ' The grid is cleared and drawing suspended, so a reload after saving or cancelling
            ' rebuilds every line.
            Capture.BorrarLineas(False)

            fechaServidor = AppGlobals.Connection.HoraServidor
            sinPendientes = True
            For Each fila In tablaLecturas.Rows
                linea = Capture.AgregarLinea(CLng(fila.Item(StringTable.GetString(-943717056))), False, Nothing, False, 0)
                ' The folio shown is two fields joined, a prefix and a number.
                linea.Valor(StringTable.GetString(-943519284)) = CStr(fila.Item(StringTable.GetString(-943715989))) & CStr(fila.Item(StringTable.GetString(-943715995)))
                linea.Valor(StringTable.GetString(-943692287)) = CStr(fila.Item(StringTable.GetString(-943704707)))
                linea.Adicional(StringTable.GetString(-943692287)) = CLng(fila.Item(StringTable.GetString(-943652213)))

                linea.Valor(StringTable.GetString(-943692250)) = CStr(fila.Item(StringTable.GetString(-943704674)))
                linea.Adicional(StringTable.GetString(-943692250)) = CLng(fila.Item(StringTable.GetString(-943508434)))

                ' The reading-text column's Adicional holds a service index when one exists;
                ' ObtenerLecturasServicio needs it to be above 0.
                If Not fila.IsNull(StringTable.GetString(-943508429)) Then linea.Adicional(StringTable.GetString(-943654078)) = CLng(fila.Item(StringTable.GetString(-943508412)))

                ' A line whose reading already has a ticket shows the stored values and gets its
                ' date, staff and contact cells locked.
                If Not fila.IsNull(StringTable.GetString(-943508375)) Then
                    linea.Adicional(StringTable.GetString(-943706139)) = CByte(fila.Item(StringTable.GetString(-943508354)))

                    linea.Valor(StringTable.GetString(-943654078)) = CStr(fila.Item(StringTable.GetString(-943508338)))
                    linea.Valor(StringTable.GetString(-943706139)) = CDate(fila.Item(StringTable.GetString(-943508335)))
                    linea.Valor(StringTable.GetString(-943519276)) = CStr(fila.Item(StringTable.GetString(-943705970))) & CStr(fila.Item(StringTable.GetString(-943705958)))

                    linea.Adicional(StringTable.GetString(-943519276)) = CLng(fila.Item(StringTable.GetString(-943508375)))

                    linea.Valor(StringTable.GetString(-943579036)) = LicenseManager.DecodeCipherText(CStr(fila.Item(StringTable.GetString(-943564136))))
                    linea.Adicional(StringTable.GetString(-943579036)) = CLng(fila.Item(StringTable.GetString(-943508317)))

                    linea.Valor(StringTable.GetString(-943692235)) = CStr(fila.Item(StringTable.GetString(-943628824)))
                    linea.Adicional(StringTable.GetString(-943692235)) = CLng(fila.Item(StringTable.GetString(-943686522)))

                    linea.CeldaEditable(StringTable.GetString(-943706139)) = CType(0, objCaptura.Captura.celEditable)
                    linea.CeldaEditable(StringTable.GetString(-943579036)) = CType(0, objCaptura.Captura.celEditable)
                    linea.CeldaEditable(StringTable.GetString(-943692235)) = CType(0, objCaptura.Captura.celEditable)
                Else
                    linea.Adicional(StringTable.GetString(-943706139)) = 0
                    linea.Valor(StringTable.GetString(-943654078)) = String.Empty

                    ' The suggested date never passes the server date. For example, a reading
                    ' scheduled for tomorrow is shown with today's server date.
                    If CDate(fila.Item(StringTable.GetString(-943714825))) > fechaServidor.Date Then
                        linea.Valor(StringTable.GetString(-943706139)) = fechaServidor.Date
                    Else
                        linea.Valor(StringTable.GetString(-943706139)) = CDate(fila.Item(StringTable.GetString(-943714825)))
                    End If
                    linea.Adicional(StringTable.GetString(-943519276)) = -1

                    If Not fila.IsNull(StringTable.GetString(-943508298)) Then
                        linea.Valor(StringTable.GetString(-943579036)) = LicenseManager.DecodeCipherText(CStr(fila.Item(StringTable.GetString(-943508298))))
                        linea.Adicional(StringTable.GetString(-943579036)) = CLng(fila.Item(StringTable.GetString(-943508272)))
                    End If
                    linea.Valor(StringTable.GetString(-943692235)) = fila.Item(StringTable.GetString(-943715876))
                    linea.Adicional(StringTable.GetString(-943692235)) = CLng(fila.Item(StringTable.GetString(-943689321)))

                    sinPendientes = False
                End If

                ' The date column's Adicional is set to -1 on every line, which overrides the
                ' value set above; ObtenerLecturasServicio only fills lines with -1.
                linea.Adicional(StringTable.GetString(-943706139)) = -1

                ' The scheduled date is kept in Objeto: SeleccionarFecha starts the picker there,
                ' GuardarFicha stores it, and ObtenerLecturasServicio uses it to end its search
                ' window.
                linea.Objeto = CDate(fila.Item(StringTable.GetString(-943714825)))
                ' The first line's workflow line becomes LineaFlujoTrabajo, which is used later by
                ' EjecutarBoton and AvanzarFlujo; idProceso comes from the same row.
                If linea.Index = 1 Then
                    LineaFlujoTrabajo = New clsLineaFlujoTrabajo(CLng(fila.Item(StringTable.GetString(-943714588))), CLng(fila.Item(StringTable.GetString(-943717056))), dcTipoObjeto.LecturaContador, AppGlobals.Connection)
                    LineaFlujoTrabajo.AvanzarDocumento(dcTipoObjeto.TicketServicio)
                    idProceso = CLng(fila.Item(StringTable.GetString(-943699599)))
                End If

                ' The activity is set only once, from the first row that has a positive activity.
                If CLng(ButtonAccept.Tag) = 0 And CLng(fila.Item(StringTable.GetString(-943693849))) > 0 Then
                    ButtonAccept.Tag = CLng(fila.Item(StringTable.GetString(-943693849)))
                    ButtonAccept.Text = AppGlobals.Variables.MostrarNombreActividad(AppGlobals.Connection, CLng(fila.Item(StringTable.GetString(-943693849))))
                End If

                ' Counter columns are the only ones with an ID above 0, so every counter cell
                ' starts grey and is cleared below only if the serial has that counter.
                For Each columna As objCaptura.Captura.capColumna In Capture.Columnas
                    If columna.ID > 0 Then linea.ColorFondoCelda(StringTable.GetString(-943679553) & columna.ID) = Color.Gainsboro
                Next

                ' Looks up the serial's counters for the company and the line's ticket, which is
                ' -1 on pending lines.
                consulta = New String() {StringTable.GetString(-943508230), CStr(Empresa), StringTable.GetString(-943507597), CStr(linea.Adicional(StringTable.GetString(-943519276))), StringTable.GetString(-943507520), CStr(linea.Adicional(StringTable.GetString(-943692287)))}
                Using tablaContadores As DataTable = AppGlobals.Connection.Consultar(String.Concat(consulta), True)
                    For Each filaContador As DataRow In tablaContadores.Rows
                        ' A matching counter flags the cell with 1 and clears its color; a stored
                        ' value locks the cell, and no value leaves it in editable mode 2.
                        If Capture.Columnas.Contains(StringTable.GetString(-943679553) & CStr(filaContador.Item(StringTable.GetString(-943716875)))) = True Then
                            linea.Adicional(StringTable.GetString(-943679553) & CStr(filaContador.Item(StringTable.GetString(-943716875)))) = 1
                            linea.ColorFondoCelda(StringTable.GetString(-943679553) & CStr(filaContador.Item(StringTable.GetString(-943716875)))) = Color.Transparent
                            If filaContador.IsNull(StringTable.GetString(-943714819)) = False Then
                                linea.CeldaEditable(StringTable.GetString(-943679553) & CStr(filaContador.Item(StringTable.GetString(-943716875)))) = CType(0, objCaptura.Captura.celEditable)
                                linea.Valor(StringTable.GetString(-943679553) & CStr(filaContador.Item(StringTable.GetString(-943716875)))) = CDec(filaContador.Item(StringTable.GetString(-943714819)))
                            Else
                                linea.CeldaEditable(StringTable.GetString(-943679553) & CStr(filaContador.Item(StringTable.GetString(-943716875)))) = CType(2, objCaptura.Captura.celEditable)
                            End If
                        End If
                    Next
                End Using
            Next

            ' When no line is pending, the ticket is treated as state 7, which hides saving in
            ' CargarFicha.
            If sinPendientes Then estadoTicket = CType(7, dcEstadoDocumento)
            Capture.Dibujar = True

        End Using
    End Sub
    Private Sub ButtonPopupOk_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonPopupOk.Click
        AplicarComentario()
    End Sub
    ''' <summary>
    ''' Both the close and cancel buttons discard the popup text.
    ''' </summary>
    Private Sub ButtonPopupClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonPopupClose.Click, ButtonPopupCancel.Click
        CerrarComentario(True)
    End Sub
    Private Sub AplicarComentario()
        With Capture
            ' The popup text is written into the reading column of the line that is selected when
            ' the popup is applied.
            .Valor(StringTable.GetString(-943654078), .LineaSeleccionada) = TextPopupValue.Text
            CerrarComentario(False)
        End With
    End Sub
    Private Sub CerrarComentario(ByVal cancelado As Boolean)
        With Capture
            ' Hides the popup, re-enables the grid and gives it focus. Cancelling returns to the
            ' reading column, while applying sends the key sequence from the string table.
            PanelPopup.Visible = False
            .Enabled = True
            Capture.Select()
            If cancelado = True Then
                .NombreColumnaSeleccionada = StringTable.GetString(-943654078)
            Else
                SendKeys.Send(StringTable.GetString(-943681823))
            End If
        End With
    End Sub

#Region "Fecha"
    Private Function SeleccionarFecha() As Boolean
        ' Returns False in read-only mode, which makes Capture_BotonAplicado undo the edit.
        If GuardarVisible = False Then Return False
        Dim lineaActual As Integer = Capture.LineaSeleccionada
        Dim fechaInicial As Date, fechaServidor As DateTime = AppGlobals.Connection.HoraServidor()
        Using frmFecha As New frmSeleccionarFechaHora
            With frmFecha
                AddHandler .Seleccionados, AddressOf FechaSeleccionada
                .Fecha = CDate(Capture.Valor(StringTable.GetString(-943706139), lineaActual))
                ' The picker's starting date is the line's scheduled date, capped at the server
                ' date; the current cell date is preselected.
                fechaInicial = CDate(Capture.Objeto(lineaActual))
                If fechaInicial.Date > fechaServidor.Date Then fechaInicial = fechaServidor.Date
                .Cargar(fechaInicial, fechaServidor, True, 0, False)
                AppGlobals.Functions.CentrarForma(Me, CType(frmFecha, Form))
                CType(frmFecha, Form).ShowInTaskbar = False
                ' The picker is shown without blocking. The loop keeps messages flowing with
                ' DoEvents and sleeps PollIntervalMs until it closes, while
                ' GeneralHabilitado(False) keeps this form inactive.
                CType(frmFecha, Form).Show(Me)
                GeneralHabilitado(False)
                Do While .Abierto
                    Application.DoEvents()
                    Threading.Thread.Sleep(AppGlobals.PollIntervalMs)
                Loop
                GeneralHabilitado(True)
                ' The handler is removed before the picker is disposed, so FechaSeleccionada is
                ' not called afterwards.
                RemoveHandler .Seleccionados, AddressOf FechaSeleccionada
                If .Cancelado = True Then Return False
            End With
        End Using
        Return True
    End Function
    Private Sub FechaSeleccionada(ByVal fecha As Date, ByVal cancelado As Boolean, ByVal opcion As Integer)
        ' A cancelled choice leaves the cell and the modifying flag unchanged.
        If cancelado Then Exit Sub

        Dim lineaActual As Integer
        lineaActual = Capture.LineaSeleccionada
        ' The date goes into the selected line, which is still the line that opened the picker.
        Capture.Valor(StringTable.GetString(-943706139), lineaActual) = fecha
        ObtenerFichas().BotonModificando(1) = True
    End Sub

    Private Sub AvanzarFlujo(ByVal indiceLectura As Long, ByVal indiceTicketServicio As Long, ByVal fechaLectura As Date, ByVal folio As Long)
        Dim fechaServidor As DateTime
        ' Builds a workflow line for this reading from the form's workflow line, and reads the
        ' server time first so that AvanzarProceso uses it.
        Dim lineaFlujo As New clsLineaFlujoTrabajo(LineaFlujoTrabajo.IndiceLineaFlujoTrabajo, indiceLectura, dcTipoObjeto.LecturaContador, AppGlobals.Connection)
        fechaServidor = AppGlobals.Connection.HoraServidor()
        With lineaFlujo
            ' Processes of the previous starting model document are deactivated with step state 2
            ' through a temporary workflow line, which is disposed right away.
            With New clsLineaFlujoTrabajo(.IndiceProcesoLineaFlujoTrabajoInicioDocumentoModelo, AppGlobals.Connection)
                .DesactivarProcesosAnteriores(CType(2, flEstadoPaso))
                .Dispose()
            End With
            ' Moves the document to the new ticket, records the customer, the ticket and the
            ' reading date, and saves the step with the folio as text before the statement and
            ' AvanzarProceso run.
            .AvanzarDocumento(dcTipoObjeto.TicketServicio)
            .IndiceCliente = idCliente
            .IndiceDocumentoModelo = indiceTicketServicio
            .IndiceProcesoLineaFlujoTrabajoInicioDocumentoModelo = 0
            .GuardarPaso(indiceTicketServicio, fechaLectura, LicenseManager.CurrentUser.ID, CType(1, flEstadoPaso), 1, CStr(folio), True, False, 0, False, False, True)
            AppGlobals.Connection.Ejecutar(StringTable.GetString(-943638069) & LineaFlujoTrabajo.IndiceLineaFlujoTrabajo & StringTable.GetString(-943703865) & indiceTicketServicio & StringTable.GetString(-943703518), False)
            .AvanzarProceso(True, fechaServidor, False, 0, False, False)
        End With
    End Sub
    Protected Overrides Function MostrarGuardar(ByVal Valor As Boolean) As Boolean
        ' The grid is locked whenever the base reports saving as hidden. For example,
        ' MostrarGuardar(False) makes the whole grid read-only.
        Valor = MyBase.MostrarGuardar(Valor)
        Capture.Bloqueado = Not Valor
        Return Valor
    End Function
#End Region
    Private Sub Capture_LineaDobleClick(ByVal origen As objCaptura.Captura, ByVal linea As Integer) Handles Capture.LineaDobleClick
        ' The header (0) and lines without an ID are ignored.
        Select Case linea
            Case 0 : Exit Sub
            Case Else
                If origen.LineaID(linea) = 0 Then Exit Sub
        End Select
        AbrirTicket(origen.Adicional(StringTable.GetString(-943692287), linea))

    End Sub

    Private Sub AbrirTicket(ByVal indiceTicketVenta As Long)
        ' Opens the form with the received value as the record index and idCliente as the third
        ' argument, using object type TicketVenta.
        Dim mEmpresa As Long = Empresa, mIndice As Long = indiceTicketVenta, indiceNuevo As Long = idCliente
        AppGlobals.OpenFormByName(StringTable.GetString(-943669760), mEmpresa, mIndice, indiceNuevo, 0, 0, 0, dcTipoObjeto.TicketVenta, Nothing, Nothing, Nothing, Nothing, False, 0, 0, 0)
    End Sub
    Private Sub AbrirLectura()
        ' Needs lines, a selection, and a saved reading ticket, since -1 marks a pending line.
        If Capture.TotalLineas = 0 Then Exit Sub
        If Capture.LineaSeleccionada < 1 Then Exit Sub
        If Capture.Adicional(StringTable.GetString(-943519276), Capture.LineaSeleccionada) = -1 Then Exit Sub
        ' LecturaGuardada is passed as the callback, so the grid reloads when that form reports
        ' back.
        AppGlobals.OpenFormByName(StringTable.GetString(-943664893), Empresa, Capture.Adicional(StringTable.GetString(-943519276), Capture.LineaSeleccionada), idCliente, 0, 0, 0, dcTipoObjeto.LecturaContador, Nothing, Me.FindForm(), AddressOf LecturaGuardada, Nothing, False, 0, 0, 0)

    End Sub
    Private Sub LecturaGuardada(ByVal mIndice As Long, ByVal cancelado As Boolean)
        CargarLecturas()
    End Sub
    Private Function ContadoresCapturados(ByVal lineaIndice As Integer) As Boolean
        ' Returns False when any counter flagged 1 on the line is zero or empty, since
        ' CDec(Nothing) gives 0. For example, counters 4 = 1520 and 9 = 0 give False; counters not
        ' flagged are ignored.
        For Each tipo As celTipoContador In tiposContador
            If Capture.Adicional(StringTable.GetString(-943679553) & tipo.Indice, lineaIndice) = 1 Then
                If CDec(Capture.Valor(StringTable.GetString(-943679553) & tipo.Indice, lineaIndice)) = 0 Then Return False
            End If
        Next
        Return True
    End Function

    Private Sub ObtenerLecturasServicio()
        Dim linea As objCaptura.Captura.capLinea
        Dim consulta() As String
        Dim fechaLectura As Date
        Dim colorNormal As Drawing.Color

        For Each linea In Capture.Lineas
            ' Only lines with a service index whose date Adicional is -1 are looked up, and every
            ' loaded line has -1 there.
            If linea.Adicional(StringTable.GetString(-943654078)) > 0 And linea.Adicional(StringTable.GetString(-943706139)) = -1 Then
                Dim lectura1 As Long = 0, lectura2 As Long = 0, lectura3 As Long = 0, encontrada As Byte = 0
                ' The window ends at the last second of the scheduled day; a schedule at midnight
                ' on day 10 gives 23:59:59 on day 10.
                consulta = New String() {StringTable.GetString(-943507464), CStr(linea.Adicional(StringTable.GetString(-943654078))), StringTable.GetString(-943507893), AppGlobals.Functions.FechaHoraMySQL(CType(linea.Objeto, Date).AddDays(1).AddSeconds(-1), True), StringTable.GetString(-943507875)}
                Using tablaServicio As DataTable = AppGlobals.Connection.Consultar(String.Concat(consulta), True)
                    Dim fila As DataRow
                    If tablaServicio.Rows.Count > 0 Then
                        fila = tablaServicio.Rows(0)
                        fechaLectura = CDate(fila.Item(StringTable.GetString(-943717029)))
                        lectura1 = CLng(fila.Item(StringTable.GetString(-943507844)))
                        lectura2 = CLng(fila.Item(StringTable.GetString(-943507850)))
                        lectura3 = CLng(fila.Item(StringTable.GetString(-943507840)))
                        encontrada = 1
                        fila = Nothing
                    End If
                End Using

                If encontrada = 1 Then
                    linea.Valor(StringTable.GetString(-943706139)) = fechaLectura
                    ' A service date more than two days before today is colored as a required
                    ' field, to prompt a check.
                    If fechaLectura.Date < Now.Date.AddDays(-2) Then
                        linea.ColorFondoCelda(StringTable.GetString(-943706139)) = AppGlobals.ColorPalette.CampoRequerido(False)
                    Else
                        linea.ColorFondoCelda(StringTable.GetString(-943706139)) = colorNormal
                    End If
                    ' When a service reading is found, the current user becomes the line's staff
                    ' member and a fixed contact text from the string table is used.
                    linea.Adicional(StringTable.GetString(-943579036)) = LicenseManager.CurrentUser.IndicePersonal(Empresa)
                    linea.Valor(StringTable.GetString(-943579036)) = LicenseManager.CurrentUser.Nombre
                    linea.Valor(StringTable.GetString(-943692235)) = StringTable.GetString(-943507814)

                    Using tablaContadores As DataTable = AppGlobals.Connection.Consultar(StringTable.GetString(-943507794) & Empresa & StringTable.GetString(-943695374) & linea.Adicional(StringTable.GetString(-943692287)), True)
                        Dim filaContador As DataRow
                        For Each filaContador In tablaContadores.Rows
                            If Capture.Columnas.Contains(StringTable.GetString(-943679553) & CStr(filaContador.Item(StringTable.GetString(-943716875)))) = True Then
                                ' The counter's number (1, 2 or 3) decides which of the three
                                ' service readings fills each counter column present in the grid.
                                Select Case CByte(filaContador.Item(StringTable.GetString(-943717442)))
                                    Case 1 : linea.Valor(StringTable.GetString(-943679553) & CStr(filaContador.Item(StringTable.GetString(-943716875)))) = lectura1
                                    Case 2 : linea.Valor(StringTable.GetString(-943679553) & CStr(filaContador.Item(StringTable.GetString(-943716875)))) = lectura2
                                    Case 3 : linea.Valor(StringTable.GetString(-943679553) & CStr(filaContador.Item(StringTable.GetString(-943716875)))) = lectura3
                                End Select
                            End If
                        Next
                    End Using
                End If
            End If
        Next

        ' Tab 1 is marked modified even when no line found a service reading.
        ObtenerFichas().BotonModificando(1) = True
    End Sub
End Class
