' Saves, cancels and dispatches toolbar actions for a service record identified by a serial
' number. Guardar runs ValidateStep and then SaveDetails inside one database transaction, and
' commits only when both succeed. For a first save it then adds the remaining tab buttons and
' writes a log entry. SaveDetails writes the main service row first, because its Indice becomes
' the key for the equipment, item, series and attention rows written after it. Nuevo, Indice,
' Empresa and the step-1 flags reached through ObtenerFichas are shared by all of these methods.
' Cancelar reloads step 1 and BotonClick routes button names to local actions.
Partial Public Class frm_srServicioNumeroSerie
    Inherits Fenleza.frmDatos

#Region "Declaraciones"
#End Region

#Region "Guardar"
    ''' <summary>
    ''' Returns False without touching the database when validation fails. Otherwise it returns the
    ''' base class result, and only after commit, logging and the reset of the step-1 flags.
    ''' </summary>
    Protected Overrides Function Guardar() As Boolean
        Dim fichasVentana As objFichas.Fichas

        ' A new record whose step 1 was never put into edit mode has nothing to write, because
        ' SaveDetails would return True without creating a row; the save is refused instead.
        If Me.Nuevo And Not Me.ObtenerFichas().BotonModificando(1) Then Return False
        ' Validation runs before the transaction opens, so a rejected save leaves no open
        ' transaction and needs no rollback.
        If Not ValidateStep(1) Then Return False

        Me.Espera_Guardar(True)

        ' A single transaction wraps everything SaveDetails writes. A False return or an exception
        ' from it rolls all of that back, and the wait indicator is switched off on both the commit
        ' path and the rollback path.
        AppGlobals.Connection.Ejecutar("Begin Transaction", False)

        ' The result is kept outside the Try so that an exception and a False return each get
        ' their own rollback path.
        Dim guardadoDetalles As Boolean
        Try
            ' Any exception is rolled back and rethrown with a bare Throw, so the caller still
            ' sees the original exception and stack.
            guardadoDetalles = SaveDetails(1)
        Catch
            AppGlobals.Connection.Ejecutar("Rollback Transaction", False)
            Me.Espera_Guardar(False)
            Throw
        End Try
        ' A False result comes from SaveDetails' duplicate-serial check. That check has already
        ' shown its message, so this path only undoes the writes.
        If Not guardadoDetalles Then
            AppGlobals.Connection.Ejecutar("Rollback Transaction", False)
            Me.Espera_Guardar(False)
            Return False
        End If

        ' The commit comes only after every table in SaveDetails has been written, so the service
        ' row and its child rows are stored together.
        AppGlobals.Connection.Ejecutar("Commit Transaction", False)
        Me.Espera_Guardar(False)

        ' Guardado receives Nuevo while it is still True for a first save, because the flag is
        ' cleared a few lines below.
        Me.Guardado(Me.Indice, Me.Nuevo)

        If Me.Nuevo Then
            ' The open-entry record moves from IndiceOrigen to the Indice that SaveDetails read
            ' back from the new row.
            AppGlobals.MoveOpenEntry(Me.IndiceOrigen, Me.Name, Me.Empresa, Me.Indice, 0)
            Me.Nuevo = False

            ' These tabs are added only on the first successful save. For each button the tab
            ' collection is fetched, given one button and stored back with EstablecerFichas.
            ' Buttons are added in the order 2, 3, 4, 6, 5, 7, 8, and each one's two numeric
            ' arguments are equal.
            fichasVentana = Me.ObtenerFichas()
            AppGlobals.AddToolStripButtonFor(Me.Nombre, fichasVentana, "Pestaña Refacción", 2, "", String.Empty, 2, Nothing, Nothing, 1)
            Me.EstablecerFichas(fichasVentana)
            fichasVentana = Me.ObtenerFichas()
            AppGlobals.AddToolStripButtonFor(Me.Nombre, fichasVentana, "Pestaña Eventos", 3, "", String.Empty, 3, Nothing, Nothing, 1)
            Me.EstablecerFichas(fichasVentana)
            fichasVentana = Me.ObtenerFichas()
            AppGlobals.AddToolStripButtonFor(Me.Nombre, fichasVentana, "Pestaña Solución", 4, "", String.Empty, 4, Nothing, Nothing, 1)
            Me.EstablecerFichas(fichasVentana)

            fichasVentana = Me.ObtenerFichas()
            AppGlobals.AddToolStripButtonFor(Me.Nombre, fichasVentana, "Pestaña Resumen", 6, "", String.Empty, 6, Nothing, Nothing, 1)
            Me.EstablecerFichas(fichasVentana)

            fichasVentana = Me.ObtenerFichas()
            AppGlobals.AddToolStripButtonFor(Me.Nombre, fichasVentana, "objEventos.ClientesAtencion", 5, "", String.Empty, 5, Nothing, Nothing, 1)
            Me.EstablecerFichas(fichasVentana)
            fichasVentana = Me.ObtenerFichas()
            AppGlobals.AddToolStripButtonFor(Me.Nombre, fichasVentana, "Pestaña Monitor Vía Ruta", 7, "", String.Empty, 7, Nothing, Nothing, 1)
            Me.EstablecerFichas(fichasVentana)

            fichasVentana = Me.ObtenerFichas()
            AppGlobals.AddToolStripButtonFor(Me.Nombre, fichasVentana, "Pestaña QUAREVAN Monitor", 8, "", String.Empty, 8, Nothing, Nothing, 1)
            Me.EstablecerFichas(fichasVentana)

            ' Dibujar is set once, after the last button has been added.
            Me.ObtenerFichas().Dibujar = True

            ' Entity code 60 here is the same code SaveDetails passes to CodigoEntidad. The log
            ' type tells an added record from a modified one.
            AppGlobals.Connection.GuardarBitacora(60, Me.Indice, Me.GetCustomerCodeControl().IndiceCliente, String.Empty, Me.Empresa, DrataLor.Estructuras.grTipoBitacora.wbtGuardadoAdicion)
        Else

            AppGlobals.Connection.GuardarBitacora(60, Me.Indice, Me.GetCustomerCodeControl().IndiceCliente, String.Empty, Me.Empresa, DrataLor.Estructuras.grTipoBitacora.wbtGuardadoModificado)
        End If

        ' Trackers named LimiteDiasTolerancia are disposed on both the new and the modified path.
        AppGlobals.DisposeTrackersNamed("LimiteDiasTolerancia")

        ' Clearing BotonModificando(1) makes a later Guardar skip ValidateStep and SaveDetails
        ' until step 1 is edited again. Clearing BotonCargado(1) leaves step 1 marked as not
        ' loaded.
        MostrarGuardar(False)
        ObtenerFichas().BotonModificando(1) = False
        ObtenerFichas().BotonCargado(1) = False

        Return MyBase.Guardar()
    End Function

    ''' <summary>
    ''' Returns True at once when the step is not in edit mode, and any step other than 1 passes
    ''' unchecked. Step 1 is checked in this order: window fields, notes, duplicate serial, service
    ''' type, capture grid. The first failure shows a message, usually moves focus, and returns
    ''' False.
    ''' </summary>
    Private Function ValidateStep(ByVal paso As Long) As Boolean
        If Not (Me.ObtenerFichas().BotonModificando(paso)) Then Return True

        Dim filaDuplicada As DataRow
        Dim validacion As DrataLor.Estructuras.ValidacionCampo
        Dim valorCampo As Object

        Select Case paso
            Case 1
                ' When a window field fails, the tab holding it is selected through
                ' IndiceContenido before focus moves to the failing control.
                validacion = AppGlobals.Connection.ValidarCamposVentana(Me, Campos, "Datos del Servicio", False)

                If Not validacion.Valido Then
                    Me.ObtenerFichas().BotonSeleccionado(False, False) = validacion.IndiceContenido
                    MsgBox(AppGlobals.Variables.MostrarSistema("El valor es requerido.", validacion.MensajeError), MsgBoxStyle.Information, Me.Name)
                    AppGlobals.Functions.DarFoco(validacion.Objeto, True)
                    Return False
                End If

                ' The notes text is checked as large text with ValidarCampo before the serial is
                ' compared against other records.
                valorCampo = Me.GetNotesTextBox().Text
                validacion = AppGlobals.Connection.ValidarCampo(valorCampo, DrataLor.Estructuras.tvTipoCampo.cpTextoGrande)

                If Not validacion.Valido Then
                    MsgBox(AppGlobals.Variables.MostrarSistema("El valor es requerido.", validacion.MensajeError), MsgBoxStyle.Information, Me.Name)
                    AppGlobals.Functions.DarFoco(Me.GetNotesTextBox(), True)
                    Return False
                End If
                Me.GetNotesTextBox().Text = CStr(valorCampo)

                ' The text must match NumeroSerieCaptura and its number, as SaveDetails stores it,
                ' must match NumeroSerieMaquina; rows with Estatus 6 are ignored. Quotes are
                ' doubled, so O'Neil is sent as O''Neil.
                Using tablaDuplicados As DataTable = AppGlobals.Connection.Consultar("Select * From objEventos.Servicios Where IndiceEmpresa = " & Me.Empresa &
                                       " AND NumeroSerieCaptura = '" & Me.GetInputBox().Text.Replace("'", "''") &
                                       "' AND NumeroSerieMaquina = " & CLng(Val(Me.GetInputBox().Text)) & " AND ESTATUS<>6", True)
                    ' Only the first matching row is examined. When it is this same record the
                    ' serial is unchanged and passes. For example, editing record 42 without
                    ' changing its serial finds row 42, which equals Me.Indice, so no message
                    ' appears.
                    If tablaDuplicados.Rows.Count > 0 Then
                        filaDuplicada = tablaDuplicados.Rows(0)
                        If CLng(filaDuplicada("Indice")) <> Me.Indice Then
                            ' The conflicting record's Numero is run through DecodeCipherText and
                            ' put in place of the [EVENTO] placeholder in message 2.
                            Using tablaNumero As DataTable = AppGlobals.Connection.Consultar("SELECT Numero FROM objEventos.Servicios WHERE Indice = " & CLng(filaDuplicada("Indice")), True)
                                MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, "objEventos.Servicios", 2, String.Empty).Replace("[EVENTO]", LicenseManager.DecodeCipherText(CStr(tablaNumero.Rows(0)("Numero")))), MsgBoxStyle.Information, Me.Name)
                            End Using
                            Return False
                        Else
                            filaDuplicada = Nothing
                        End If
                    End If
                End Using

                ' The reference box's Tag holds the service type later stored as
                ' IndiceTipoServicio. CLng turns Nothing into 0, so an empty Tag is rejected the
                ' same way as 0.
                If CLng(Me.GetReferenceBox().Tag) = 0 Then
                    MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, "objEventos.Servicios", 1, String.Empty), MsgBoxStyle.Information, Me.Name)
                    AppGlobals.Functions.DarFoco(Me.GetReferenceBox(), True)
                    Return False
                End If

                ' When a capture cell fails, the capture control is unlocked so the user can
                ' correct it before saving again.
                If Not ValidarCeldasCaptura(Me.GetCaptureControl(), 1, True) Then
                    Me.GetCaptureControl().Bloqueado(True) = False
                    Return False
                End If
        End Select

        Return True
    End Function

    ''' <summary>
    ''' Runs inside Guardar's transaction. It returns False only when the serial is a duplicate, and
    ''' any other failure surfaces as an exception that Guardar rolls back. Returns True without
    ''' writing when step 1 is not in edit mode.
    ''' </summary>
    Private Function SaveDetails(ByVal paso As Long) As Boolean
        If Not Me.ObtenerFichas().BotonModificando(paso) Then Return True

        Select Case paso
            Case 1
                AppGlobals.ReleaseFolioNumber(Me.Empresa, Me.GetCustomerCodeControl().IndiceCliente, Me.GetCustomerCodeControl().CodigoCliente)

                Dim numeroSerie As String = String.Empty
                Dim filaServicio As DataRow
                Dim filaEquipo As DataRow
                Dim linea As objCaptura.Captura.capLinea
                Dim filaGrid As DataGridViewRow
                Dim filaPartida As DataRow
                Dim lineaFlujo As DrataLor.clsLineaFlujoTrabajo
                Dim filaSerie As DataRow
                Dim filaAtencion As DataRow
                Dim filaLinea As DataRow
                Dim duplicado As Boolean
                Dim equiposEncontrados() As DataRow
                Dim partidasEncontradas() As DataRow
                Dim encontrada As Boolean
                Dim folioGenerado As Boolean
                Dim codigoGenerado As String

                ' The serial is uppercased before it is checked and stored. Val takes the leading
                ' digits for the numeric column: "0045A" gives 45 in NumeroSerieMaquina, and
                ' "AB12" gives 0.
                numeroSerie = Me.GetInputBox().Text.ToUpper
                If numeroSerie.Length > 0 Then
                    duplicado = False
                    ' The filter matches ValidateStep's duplicate query, but it is built from the
                    ' uppercased text, and Me.Indice is passed with it.
                    duplicado = AppGlobals.Connection.Duplicado("Select Indice From objEventos.Servicios Where IndiceEmpresa = " & Me.Empresa &
                                           " AND NumeroSerieCaptura = '" & numeroSerie.Replace("'", "''") & "' AND NumeroSerieMaquina = " & CLng(Val(numeroSerie)) & " AND Estatus<>6",
                                           Me.Indice)

                    If duplicado Then
                        ' The selected tab is cleared before the message. The False return makes
                        ' Guardar roll back.
                        Me.ObtenerFichas().BotonSeleccionado(False, False) = ""

                        MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Me.Name, "objEventos.Servicios", 2, String.Empty), MsgBoxStyle.Information, Me.Name)
                        AppGlobals.Functions.DarFoco(Me.GetInputBox(), False)
                        Return False
                    End If
                Else
                    ' With no serial typed, a code for entity 60 is requested. The box and the
                    ' stored serial change only when CodigoEntidad reports that it generated one;
                    ' otherwise an empty serial is saved with number 0.
                    folioGenerado = False
                    codigoGenerado = numeroSerie
                    AppGlobals.Connection.CodigoEntidad(60, Me.Empresa, folioGenerado, codigoGenerado)
                    If folioGenerado Then
                        numeroSerie = codigoGenerado
                        Me.GetInputBox().Text = numeroSerie
                    End If
                End If

                ' For a new record a blank row is appended and defaults are applied before the
                ' company and the srFueraServicio status are set. For an existing record the first
                ' returned row is edited.
                Using tablaServicios As DataTable = AppGlobals.Connection.Consultar("Select * From objEventos.Servicios Where Indice = " & Me.Indice, "objEventos.Servicios", True, True)
                    If Me.Nuevo Then
                        filaServicio = tablaServicios.NewRow
                        tablaServicios.Rows.Add(filaServicio)
                        AppGlobals.Connection.ValoresPredeterminados(tablaServicios, filaServicio)
                        filaServicio("IndiceEmpresa") = Me.Empresa
                        filaServicio("Estatus") = DrataLor.Estructuras.srEstadoServicio.srFueraServicio
                    Else
                        filaServicio = tablaServicios.Rows(0)
                    End If

                    filaServicio("NumeroSerieMaquina") = CLng(Val(numeroSerie))
                    filaServicio("NumeroSerieCaptura") = numeroSerie

                    ' When an existing record changes customer, its SERVICIOSGRUPOS rows are moved
                    ' to the new customer. The unconditional assignment that follows also sets the
                    ' customer on new records.
                    If CLng(filaServicio("IndiceCliente")) <> Me.GetCustomerCodeControl().IndiceCliente And Not Me.Nuevo Then
                        filaServicio("IndiceCliente") = Me.GetCustomerCodeControl().IndiceCliente

                        AppGlobals.Connection.Ejecutar("Update objEventos.SERVICIOSGRUPOS SET IndiceCliente = " & Me.GetCustomerCodeControl().IndiceCliente & " Where IndiceEvento = " & Me.Indice, False)
                    End If

                    filaServicio("IndiceCliente") = Me.GetCustomerCodeControl().IndiceCliente

                    filaServicio("IndiceTipoServicio") = CLng(Me.GetReferenceBox().Tag)
                    filaServicio("IndiceDireccion") = Me.GetCustomerCodeControl().IndiceDireccion
                    filaServicio("Producto") = Me.GetPersonalControl().IndicePersonal
                    filaServicio("TipoPlaga") = Me.StaffIndex
                    filaServicio("TecnicoVenta") = Me.GetSupervisorControl().IndicePersonal

                    ' The notes text goes to NumeroSerie only when the connection has
                    ' SerieEspecial set.
                    If AppGlobals.Connection.SerieEspecial Then filaServicio("NumeroSerie") = Me.GetNotesTextBox().Text

                    filaServicio("IndiceFlujoTrabajo") = 1

                    ' Window fields are written into the same table before Guardar stores it, so
                    ' they go in the same save as the fixed columns.
                    AppGlobals.Connection.GuardarCamposVentana(Me, Campos, tablaServicios, "Datos del Servicio", False)
                    AppGlobals.Connection.Guardar("objEventos.Servicios", True)

                    ' Indice is read back after Guardar so that a new record has its key before
                    ' the child tables below are queried by IndiceEvento.
                    Me.Indice = CLng(filaServicio("Indice"))
                End Using

                Using tablaEquipos As DataTable = AppGlobals.Connection.Consultar("Select * From objEventos.SERVICIOSEQUIPOS Where IndiceEvento = " & Me.Indice, "objEventos.Servicios", True, True)
                    ' Each capture line is matched to an equipment row by its ID. A new line, such
                    ' as one with ID 0, matches nothing and gets a new row tied to this service.
                    ' After each row is stored, the line's ID takes the row's Indice, so a later
                    ' save updates that row instead of adding another.
                    For Each linea In Me.GetCaptureControl().Lineas
                        equiposEncontrados = tablaEquipos.Select("Indice = " & linea.ID)
                        If equiposEncontrados.Length = 0 Then
                            filaEquipo = tablaEquipos.NewRow
                            tablaEquipos.Rows.Add(filaEquipo)
                            AppGlobals.Connection.ValoresPredeterminados(tablaEquipos, filaEquipo)
                            filaEquipo("IndiceEvento") = Me.Indice
                        Else
                            filaEquipo = equiposEncontrados(0)
                        End If

                        filaEquipo("Numero") = linea.Valor("Clave")
                        filaEquipo("IndiceUnidad") = linea.Valor("IndiceEn")

                        AppGlobals.Connection.Guardar("objEventos.Servicios", False)
                        linea.ID = CLng(filaEquipo("Indice"))
                    Next
                    AppGlobals.Connection.Guardar("objEventos.Servicios", True)
                    ' After the loop, ProcesarEliminados receives the capture control and the
                    ' equipment table keyed by Indice.
                    AppGlobals.Connection.ProcesarEliminados(Me.GetCaptureControl(), tablaEquipos, "objEventos.SERVICIOSEQUIPOS", "Indice")
                End Using

                Using tablaPartidas As DataTable = AppGlobals.Connection.Consultar("SELECT * From objEventos.PartidasDorvetia Where IndiceEvento = " & Me.Indice, "objEventos.Servicios", False, True)
                    ' Grid rows marked Venta are added or updated by looking them up through
                    ' IndiceSerie with the row's Tag. Unmarked rows are deleted directly in the
                    ' database, using this event and the same Tag.
                    For Each filaGrid In Me.GetItemsGrid().Rows
                        If CBool(filaGrid.Cells("Venta").Value) Then
                            partidasEncontradas = tablaPartidas.Select("IndiceSerie = " & CLng(filaGrid.Tag))
                            If partidasEncontradas.Length = 0 Then
                                filaPartida = tablaPartidas.NewRow
                                AppGlobals.Connection.ValoresPredeterminados(tablaPartidas, filaPartida)
                                tablaPartidas.Rows.Add(filaPartida)
                            Else
                                filaPartida = partidasEncontradas(0)
                            End If
                            filaPartida("IndiceEmpresa") = Me.Indice
                            filaPartida("IndiceCliente") = CLng(filaGrid.Tag)
                        Else
                            AppGlobals.Connection.Ejecutar("Delete From objEventos.PartidasDorvetia Where IndiceEvento = " & Me.Indice & " AND IndiceSerie = " & CLng(filaGrid.Tag) & "", False)
                        End If
                    Next
                    AppGlobals.Connection.Guardar("objEventos.Servicios", True)

                    ' A second pass deletes each loaded item row whose IndiceCliente matches no
                    ' grid row's Tag. For example, a stored row with IndiceCliente 7 is deleted
                    ' when no grid row has Tag 7.
                    For Each filaPartida In tablaPartidas.Rows
                        encontrada = False
                        For Each filaGrid In Me.GetItemsGrid().Rows
                            If CLng(filaGrid.Tag) = CLng(filaPartida("IndiceCliente")) Then
                                encontrada = True
                            End If
                        Next
                        If Not encontrada Then
                            AppGlobals.Connection.Ejecutar("DELETE FROM objEventos.PartidasDorvetia Where Indice = " & CLng(filaPartida("Indice")) & "", False)
                        End If
                    Next
                End Using

                Using tablaSeries As DataTable = AppGlobals.Connection.Consultar("SELECT * FROM objEventos.SERVICIOSSERIES WHERE INDICEEVENTO =" & Me.Indice & " AND IndiceEntidad = " & 5 & " AND IndiceLinea = " & 2 & " AND IndiceCampo = " & 602 & "", "objEventos.SERVICIOSSERIES", True, True)
                    For Each filaSerie In tablaSeries.Rows
                        filaSerie("IndiceDireccion") = Me.GetCustomerCodeControl().IndiceDireccion
                        If CLng(filaSerie("IndicePersonal")) = 0 Then filaSerie("IndicePersonal") = Me.GetPersonalControl().IndicePersonal
                    Next
                    AppGlobals.Connection.Guardar("objEventos.SERVICIOSSERIES", True)
                End Using

                ' Runs only when the customer or the address differs from ClientIndex or
                ' AddressIndex. It adds one attention row and then moves the matching series lines
                ' to the new customer.
                If Me.GetCustomerCodeControl().IndiceCliente <> Me.ClientIndex Or Me.GetCustomerCodeControl().IndiceDireccion <> Me.AddressIndex Then
                    Using tablaAtencion As DataTable = AppGlobals.Connection.Consultar("Select * From objEventos.ClientesAtencion WHERE IndiceDummy = 0", "objEventos.ClientesAtencion", False, True)
                        filaAtencion = tablaAtencion.NewRow
                        filaAtencion = tablaAtencion.NewRow
                        tablaAtencion.Rows.Add(filaAtencion)
                        AppGlobals.Connection.ValoresPredeterminados(tablaAtencion, filaAtencion)
                        filaAtencion("IndiceEmpresa") = Me.Empresa
                        filaAtencion("IndiceCliente") = Me.GetCustomerCodeControl().IndiceCliente
                        filaAtencion("IndiceDireccion") = Me.Indice
                        ' The new attention row takes the form's ContractConditionIndex and the
                        ' customer control's current address.
                        filaAtencion("IndiceAtencionPCC") = Me.ContractConditionIndex
                        filaAtencion("IndiceDireccion") = Me.GetCustomerCodeControl().IndiceDireccion
                        AppGlobals.Connection.Guardar("objEventos.ClientesAtencion", True)
                        filaAtencion = Nothing
                    End Using

                    Using tablaLineas As DataTable = AppGlobals.Connection.Consultar("Select * From objEventos.SERVICIOSSERIES WHERE INDICEEVENTO =" & Me.Indice & " AND IndiceEntidad = " & 2 & " AND IndiceLinea = " & 5 & " AND IndiceCampo = " & 601 & " AND IndiceLinea = " & 602 & "", "objEventos.Servicios", True, True)
                        For Each filaLinea In tablaLineas.Rows
                            filaLinea("IndiceCliente") = Me.GetCustomerCodeControl().IndiceCliente
                            filaLinea("IndiceDireccion") = Me.GetCustomerCodeControl().IndiceDireccion

                            lineaFlujo = Nothing
                            ' Only event and spare-part entities get a workflow line. Any other
                            ' entity leaves lineaFlujo as Nothing, and its row is skipped.
                            Select Case CInt(filaLinea("IndiceEntidad"))
                                Case DrataLor.Estructuras.dcTipoObjeto.objEventos
                                    lineaFlujo = New DrataLor.clsLineaFlujoTrabajo(CLng(filaLinea("IndicePersonal")), CLng(filaLinea("Indice")), DrataLor.Estructuras.dcTipoObjeto.objEventos, AppGlobals.Connection)
                                Case DrataLor.Estructuras.dcTipoObjeto.objRefacciones
                                    lineaFlujo = New DrataLor.clsLineaFlujoTrabajo(CLng(filaLinea("IndicePersonal")), CLng(filaLinea("Indice")), DrataLor.Estructuras.dcTipoObjeto.objRefacciones, AppGlobals.Connection)
                            End Select

                            If Not lineaFlujo Is Nothing Then
                                ' The customer is also updated directly in the database, but only
                                ' for lines whose workflow reports a process (SinProceso False).
                                If Not lineaFlujo.SinProceso Then
                                    AppGlobals.Connection.Ejecutar("Update objEventos.SERVICIOSSERIES SET IndiceCliente = " & Me.GetCustomerCodeControl().IndiceCliente &
                                                    " Where Indice = " & CLng(filaLinea("Indice")) &
                                                    " AND IndiceEntidad = " & CLng(filaLinea("IndiceEntidad")), False)
                                End If
                            End If
                        Next
                        AppGlobals.Connection.Guardar("objEventos.Servicios", True)
                    End Using
                End If

                ' A provider event is created as an addition only when SelectedIds returns a value
                ' above 0 for this company.
                If AppGlobals.SelectedIds(CInt(Me.Empresa)) > 0 Then
                    AppGlobals.Connection.CrearEventoProveedorServicio(Me.Indice, DrataLor.Estructuras.dcTipoObjeto.objTodosNuevos, 0, DrataLor.Estructuras.srTipoProceso.srAlta, DrataLor.Estructuras.acTipoActividad.actNada, String.Empty)
                End If

        End Select
        Return True
    End Function

#End Region

    ''' <summary>
    ''' When step 1 is in edit mode it is marked as not loaded and reloaded through LoadButton. The
    ''' save button is hidden whether or not step 1 was being edited.
    ''' </summary>
    Protected Overrides Sub Cancelar()
        If Me.ObtenerFichas().BotonModificando(1) Then
            Me.ObtenerFichas().BotonCargado(1) = False
            LoadButton(1)
        End If

        MostrarGuardar(False)
    End Sub

#Region "Borrar"
    Protected Overrides Sub BorrarPrincipal()
        MyBase.BorrarPrincipal()
    End Sub
#End Region

    ''' <summary>
    ''' This fixed name is the key passed to AddToolStripButtonFor and MensajePantallaReferencia, so
    ''' it must stay stable even if the form's Name changes.
    ''' </summary>
    Public Overrides ReadOnly Property Nombre() As String
        Get
            Return "frm_srServicioNumeroSerie"
        End Get
    End Property

#Region "Botones"
    ''' <summary>
    ''' Does nothing once the form is disposed. Otherwise the base class handles the click first,
    ''' and then the names below start local actions; other names get no local handling.
    ''' </summary>
    Protected Overrides Sub BotonClick(ByVal mNombre As String, ByVal IndiceContenido As Long)
        If Me.IsDisposed Then Exit Sub

        MyBase.BotonClick(mNombre, IndiceContenido)
        Select Case mNombre
            Case "cmdBuscarEventos" : PrintClientReport()
            Case "cmdBuscarNumeroSerie" : PrintRecordReport()
            Case "Eventos" : ShowSelectorFor("Eventos")
            Case "cmdMostrarGarantia" : SelectGeneralRecords()
            Case "Refacciones" : CargarPartidas()
            Case "QUAREVANMonitor" : OpenMonitor()
        End Select
    End Sub
#End Region

    Private Sub OpenMonitor()
        ' The monitor needs a saved record, so nothing opens while Indice is still 0.
        If Me.Indice = 0 Then Exit Sub

        ' A new monitor form is created on each click and replaces the reference in _monitorForm.
        ' It loads this record and is shown owned by the containing form.
        Me._monitorForm = New frm_srServicioNumeroSerieQUAREVANMonitor

        Me._monitorForm.LoadMonitorRecord(Me.Indice)

        Me._monitorForm.Show(Me.FindForm)
    End Sub
End Class
