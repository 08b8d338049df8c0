''' <summary>
''' Shared state and helpers for a Windows Forms client. It holds the service objects the rest of
''' the code calls through, the collections of open record windows, note windows and refreshable
''' controls, and helpers that build toolbars, list columns and header panels. Record windows go
''' through CreateOrShowForm: it reuses an entry in OpenFormsCollection, keyed by window name,
''' record id, parent id and source index, or builds one with NewFormForName; CloseOpenForm
''' detaches, disposes and removes that entry. Edit locks are rows in TbSesionBloqueo stamped with
''' server time, written by SetRecordOpenState and tested by CheckRecordLocked. The progress, tray
''' and tracker helpers all go through MainForm, so it must be assigned before any of them runs.
''' </summary>
Friend Module AppGlobals

    Friend UserMessageText As String
    Friend ProcessMessageText As String
    Friend ReportTitleText As String

    ''' <summary>
    ''' Connection, Functions, Languages and Variables are called without null checks throughout
    ''' this module, so every helper that uses one of them throws a null reference until the object
    ''' is assigned.
    ''' </summary>
    Friend Connection As DrataLor.clsConexion
    Friend Functions As DrataLor.clsFunciones
    Friend Languages As DrataLor.clsIdiomas

    ''' <summary>
    ''' Variables supplies the system message texts the MsgBox calls show and the HashSistema value
    ''' that the TbSistema helpers match rows on.
    ''' </summary>
    Friend Variables As DrataLor.clsVariables
    ''' <summary>
    ''' Holds the answer to the Yes/No prompt in ConfirmObjectRemoval, which returns early when it
    ''' is No.
    ''' </summary>
    Friend LastMsgBoxResult As MsgBoxResult
    Friend General As DrataLor.clsGeneral
    Friend ColorPalette As DrataLor.Estructuras.celColores

    Friend SelectedIds() As Long
    ''' <summary>
    ''' The main window. StartProgress, EndProgress, HideProgress, ShowBalloonNotice, the Tracker
    ''' pass-throughs and BuildToolbar's AccountVerified test all read it directly.
    ''' </summary>
    Public MainForm As Fenleza.PrincipalPRIROLIX

    Friend IsInitialized As Boolean = False
    Friend IsClosing As Boolean = False
    Friend RetryLimit As Integer = 10
    Friend ErrorCount As Integer = 0

    Friend IsLoggedIn As Boolean = False
    ''' <summary>
    ''' Milliseconds that ShowAgendaForm sleeps between DoEvents passes while it waits for the
    ''' agenda window to close.
    ''' </summary>
    Friend PollIntervalMs As Integer = 10

    Friend IsBackupRunning As Boolean = False
    Friend IsReportMode As Boolean = False
    Friend IsAdminMode As Boolean = False
    Friend DefaultTitle As String = "PreciosMuestraMontosSinImpuestos"
    Friend BlankText As String = String.Empty

    ''' <summary>
    ''' One OpenFormEntry per open record window, keyed by name &amp; record id &amp; parent id
    ''' &amp; source index joined as text. For example, "frmDcPago" with record 7, parent 0 and
    ''' index 0 gives the key "frmDcPago700". Positions are 1-based, and CreateOrShowForm and
    ''' CanCloseApplication walk them by position.
    ''' </summary>
    Friend OpenFormsCollection As New Collection
    ''' <summary>
    ''' Note windows keyed by IdNota as text. ShowOpenNotes and ShowNotesForType skip ids already
    ''' present, so each note opens once. CloseNote disposes the note and removes it by the same
    ''' key.
    ''' </summary>
    Friend OpenNotesCollection As New Collection

    ''' <summary>
    ''' ControlTracker objects keyed by the tracked control's window handle as text.
    ''' RegisterControlTracker adds nothing when that key is already present.
    ''' </summary>
    Friend ControlTrackers As New Collection

    ''' <summary>
    ''' Depth of nested StartProgress/EndProgress calls. The sync timer restarts only when it falls
    ''' back to zero.
    ''' </summary>
    Private progressCounter As Integer = 0
    ''' <summary>
    ''' Position for the next note window. Zero means unset, and ShowOpenNotes then starts 250
    ''' pixels in from the right of the work area and 200 from the top. Each note shown moves it 25
    ''' left and 25 down, so the notes cascade.
    ''' </summary>
    Private noteLeft As Integer = 0
    Private noteTop As Integer = 0


    ''' <summary>
    ''' Pass-through to the connection's key store. AddHelpMenu reads its per-owner help flag here
    ''' with a default of 1, and HelpMenuItem_Click writes it back through WriteKeyValue.
    ''' </summary>
    Friend Function ReadKeyValue(ByVal llave As String, ByVal valorPredeterminado As Object) As Object
        Return Connection.LeerLlave(llave, valorPredeterminado)
    End Function

    Friend Sub WriteKeyValue(ByVal llave As String, ByVal valor As Object)
        Connection.GuardarLlave(llave, valor)
    End Sub

    ''' <summary>
    ''' The toolbar is widened to Control so that one AgregarBoton call serves both a ToolStrip and
    ''' the objFichas.Fichas overload below. nombrePadre names the item to nest under. BuildToolbar
    ''' passes tipo 2 for BTAbrirFicha and 3 for the items it puts under that button.
    ''' </summary>
    Friend Sub AddToolStripButton(ByVal grupo As String, ByRef barra As System.Windows.Forms.ToolStrip, ByVal nombre As String, ByVal indiceImagen As Integer, ByVal texto As String, ByVal clave As String, ByVal valor As Long, ByVal evento As EventHandler, Optional ByVal nombrePadre As String = "", Optional ByVal tipo As Byte = 1)
        Dim objControl As System.Windows.Forms.Control
        objControl = barra
        Languages.AgregarBoton(grupo, objControl, nombre, indiceImagen, texto, clave, valor, evento, nombrePadre, tipo)
    End Sub
    ''' <summary>
    ''' Same as AddToolStripButton but for a tab strip, with nombrePadre and tipo required rather
    ''' than optional.
    ''' </summary>
    Friend Sub AddToolStripButtonFor(ByVal grupo As String, ByRef fichas As objFichas.Fichas, ByVal nombre As String, ByVal indiceImagen As Integer, ByVal texto As String, ByVal clave As String, ByVal valor As Long, ByVal evento As EventHandler, ByVal nombrePadre As Object, ByVal tipo As Byte)
        Dim objControl As System.Windows.Forms.Control
        objControl = fichas
        Languages.AgregarBoton(grupo, objControl, nombre, indiceImagen, texto, clave, valor, evento, nombrePadre, tipo)
    End Sub

    ''' <summary>
    ''' BuildToolbar passes an empty parent for SNAbrirFicha and "BTAbrirFicha" for the separators
    ''' among that button's items. The separator's name is how later code can find it.
    ''' </summary>
    Friend Sub AddToolStripSeparator(ByRef barra As System.Windows.Forms.ToolStrip, ByVal nombre As String, ByVal nombrePadre As String)
        Functions.AgregarSeparador(barra, nombre, nombrePadre)
    End Sub

    ''' <summary>
    ''' Both column helpers forward to the language object's AgregarColumna. The ListView form takes
    ''' a text id. The grid form also takes the field type, decimal count and format string for the
    ''' column's values.
    ''' </summary>
    Friend Sub AddListViewColumn(ByVal listado As String, ByRef objListado As System.Windows.Forms.ListView, ByVal nombre As String, ByVal ancho As Integer, ByVal indice As Integer, ByVal alineacion As System.Windows.Forms.HorizontalAlignment, ByVal id As String)
        Languages.AgregarColumna(listado, objListado, nombre, ancho, indice, alineacion, id)
    End Sub
    Friend Sub AddGridColumn(ByVal listado As String, ByRef objListado As System.Windows.Forms.DataGridView, ByVal nombre As String, ByVal ancho As Integer, ByVal indice As Integer, ByVal alineacion As System.Windows.Forms.DataGridViewContentAlignment, ByVal tipo As DrataLor.Estructuras.tvTipoCampo, ByVal decimales As Integer, ByVal formato As String)
        Languages.AgregarColumna(listado, objListado, nombre, ancho, indice, alineacion, tipo, decimales, formato)
    End Sub


#Region "Conexion"

    ''' <summary>
    ''' Returns True, after telling the user who holds the record, only when another system id
    ''' touched the lock row for this module, record and user id within 30 seconds either side of
    ''' server time. Everything else returns False: IdUsuario of zero or less, no row, the caller's
    ''' own row, or a stale row. Example: a row stamped 10:00:00 against server time 10:00:25
    ''' differs by 25 and blocks; at 10:00:30 the difference is no longer under 30 and it passes.
    ''' </summary>
    Friend Function CheckRecordLocked(ByVal idModulo As String, ByVal numeroRegistro As Long, ByVal IdUsuario As Long) As Boolean

        Dim dr As DataRow

        ' Compares against the server clock, the same source SetRecordOpenState stamps the row
        ' with, so machines with different local clocks agree on the age of a lock.
        Dim hs As DateTime = Connection.HoraServidor

        If IdUsuario > 0 Then

            ' The filter has no system id, so a lock row written by any system is found; only the
            ' first row returned is examined.
            Using dt As DataTable = Connection.Consultar("Select TbSesionBloqueo.* From TbSesionBloqueo Where IdModulo = """ & idModulo & _
                                                         """ And IdRegistro = " & CStr(numeroRegistro) & _
                                                         " And IdUsuario = " & CStr(IdUsuario), True)

                If dt.Rows.Count > 0 Then

                    dr = dt.Rows(0)

                    ' A row whose IdSistema is this user's own id is the caller's own lock and
                    ' never blocks.
                    If CLng(dr.Item("IdSistema")) <> LicenseManager.CurrentUser.ID Then

                        ' Reads the same column that SetRecordOpenState fills with server time.
                        Dim fecha As DateTime = CDate(dr.Item(StringDecoder.GetString(-943715989)))

                        ' Both bounds are exclusive, so a clock difference in either direction up
                        ' to 29 seconds counts as a live lock.
                        If DateDiff(DateInterval.Second, fecha, hs) < 30 And DateDiff(DateInterval.Second, fecha, hs) > -30 Then

                            ' %USUARIO% is filled with the computer name stored in the row and
                            ' %NOMBRE% with the user name looked up for the row's system id.
                            MsgBox(Variables.MostrarSistema("Editar", 27).Replace("%USUARIO%", CStr(dr.Item("NombreEquipo"))).Replace("%NOMBRE%", Variables.MostrarNombreUsuario(Connection, CLng(dr.Item("IdSistema")))), MsgBoxStyle.Information, "Fenleza")

                            Return True

                        End If

                    End If

                    dr = Nothing

                End If

            End Using

        End If

        Return False

    End Function


    ''' <summary>
    ''' With insertar True, adds or refreshes this system's lock row for the module, record and user
    ''' id. With False, deletes that row. Both branches do nothing unless IdUsuario is positive. The
    ''' function has no Return statement, so callers get the Boolean default, False, on every path.
    ''' </summary>
    Friend Function SetRecordOpenState(ByVal idModulo As String, ByVal numeroRegistro As Long, ByVal IdUsuario As Long, ByVal insertar As Boolean) As Boolean

        If insertar Then

            ' Server time, so the 30-second window in CheckRecordLocked compares like with like.
            Dim hs As DateTime = Connection.HoraServidor

            If IdUsuario > 0 Then

                ' The table name given here is the one Guardar uses below to write the added or
                ' changed row back.
                Using dt As DataTable = Connection.Consultar("Select TbSesionBloqueo.* From TbSesionBloqueo Where IdSistema = " & CStr(LicenseManager.CurrentUser.ID) & _
                                                             " And IdModulo = """ & idModulo & _
                                                             """ And IdRegistro = " & CStr(numeroRegistro) & _
                                                             " And IdUsuario = " & CStr(IdUsuario), "TbSesionBloqueo", False, True)


                    Dim dr As DataRow

                    ' With no row yet, one is added. Otherwise the existing row is overwritten,
                    ' which moves its timestamp forward and keeps the lock live for another 30
                    ' seconds of CheckRecordLocked's window.
                    If dt.Rows.Count = 0 Then

                        dr = dt.NewRow
                        dt.Rows.Add(dr)

                    Else

                        dr = dt.Rows(0)

                    End If


                    dr.Item("IdSistema") = LicenseManager.CurrentUser.ID
                    dr.Item(StringDecoder.GetString(-943717029)) = idModulo
                    dr.Item("IdRegistro") = numeroRegistro
                    dr.Item("IdUsuario") = IdUsuario
                    dr.Item(StringDecoder.GetString(-943715989)) = hs
                    ' Backslashes in the computer name are stored as forward slashes.
                    dr.Item("NombreEquipo") = My.Computer.Name.Replace("\"c, "/"c)

                    Connection.Guardar("TbSesionBloqueo", True)

                    dr = Nothing

                End Using

            End If

        ElseIf IdUsuario > 0 Then

            ' Removes only this system's row for the exact module, record and user id. Locks other
            ' systems hold on the same record stay.
            Connection.Ejecutar("Delete From TbSesionBloqueo Where IdSistema = " & CStr(LicenseManager.CurrentUser.ID) & " And IdModulo = """ & idModulo & """ And IdRegistro = " & CStr(numeroRegistro) & " And IdUsuario = " & CStr(IdUsuario), False)

        End If

    End Function

#End Region

#Region "FrmDatos"

    ''' <summary>
    ''' A nonzero subId forces the source index to 0, the same rule FindOpenEntry, ShowExistingForm,
    ''' SetFormWindowState and CloseOpenForm apply, so every lookup builds the same key for the same
    ''' window.
    ''' </summary>
    Friend Function OpenFormInstance(ByVal indiceOrigen As Long, ByVal NombreVentana As String, ByVal idRegistro As Long, ByVal subId As Long, ByVal filaEnlace As Long, ByVal idLineaFlujoTrabajo As Long, ByVal idDocumentacionLista As Long, ByVal IdRegistroPlantilla As Long, ByVal tipoObjeto As DrataLor.Estructuras.dcTipoObjeto, ByVal objLineaFlujoTrabajo As DrataLor.clsLineaFlujoTrabajo, ByVal ctrControlOrigen As System.Windows.Forms.Control, ByVal ventanaGuardado As Fenleza.frmDatos.GuardadoHandler, ByVal anteriorSiguiente As Fenleza.frmDatos.NavegacionHandler, ByVal cargarAsincrono As Boolean, ByVal idDocumento As Long, ByVal grTipoBitacora As Long, ByVal idMovimientoAvance As Long) As Fenleza.frmDatos
        If subId <> 0 Then indiceOrigen = 0
        Return CreateOrShowForm(indiceOrigen, NombreVentana, idRegistro, subId, filaEnlace, idLineaFlujoTrabajo, idDocumentacionLista, IdRegistroPlantilla, tipoObjeto, objLineaFlujoTrabajo, ctrControlOrigen, ventanaGuardado, anteriorSiguiente, cargarAsincrono, idDocumento, grTipoBitacora, idMovimientoAvance)
    End Function
    ''' <summary>
    ''' Optional-argument entry point whose source index is always 0, so it needs no subId
    ''' normalization before building the key.
    ''' </summary>
    Friend Function OpenFormByName(ByVal NombreVentana As String, ByVal idRegistro As Long, Optional ByVal idSubRegistro As Long = 0, Optional ByVal filaEnlace As Long = 0, Optional ByVal idLineaFlujoTrabajo As Long = 0, Optional ByVal idDocumentacionLista As Long = 0, Optional ByVal IdRegistroPlantilla As Long = 0, Optional ByVal tipoObjeto As DrataLor.Estructuras.dcTipoObjeto = 0, Optional ByVal objLineaFlujoTrabajo As DrataLor.clsLineaFlujoTrabajo = Nothing, Optional ByVal ctrControlOrigen As System.Windows.Forms.Control = Nothing, Optional ByVal ventanaGuardado As Fenleza.frmDatos.GuardadoHandler = Nothing, Optional ByVal anteriorSiguiente As Fenleza.frmDatos.NavegacionHandler = Nothing, Optional ByVal cargarAsincrono As Boolean = False, Optional ByVal idDocumento As Long = 0, Optional ByVal grTipoBitacora As Long = 0, Optional ByVal idMovimientoAvance As Long = 0) As Fenleza.frmDatos
        Dim indiceOrigen As Long = 0
        Return CreateOrShowForm(indiceOrigen, NombreVentana, idRegistro, idSubRegistro, filaEnlace, idLineaFlujoTrabajo, idDocumentacionLista, IdRegistroPlantilla, tipoObjeto, objLineaFlujoTrabajo, ctrControlOrigen, ventanaGuardado, anteriorSiguiente, cargarAsincrono, idDocumento, grTipoBitacora, idMovimientoAvance)
    End Function
    ''' <summary>
    ''' Reuses a live window that matches all four key parts. Otherwise it creates one through
    ''' NewFormForName, registers it, wires its events, loads it synchronously or asynchronously,
    ''' copies placement from a same-named window and shows it. It returns Nothing when the load
    ''' left the form disposed, after removing the entry again.
    ''' </summary>
    Private Function CreateOrShowForm(ByVal indiceOrigen As Long, ByVal NombreVentana As String, ByVal idRegistro As Long, ByVal subId As Long, ByVal filaEnlace As Long, ByVal idLineaFlujoTrabajo As Long, ByVal idDocumentacionLista As Long, ByVal IdRegistroPlantilla As Long, ByVal tipoObjeto As DrataLor.Estructuras.dcTipoObjeto, ByVal objLineaFlujoTrabajo As DrataLor.clsLineaFlujoTrabajo, ByVal ctrControlOrigen As System.Windows.Forms.Control, ByVal ventanaGuardado As Fenleza.frmDatos.GuardadoHandler, ByVal anteriorSiguiente As Fenleza.frmDatos.NavegacionHandler, ByVal cargarAsincrono As Boolean, ByVal idDocumento As Long, ByVal grTipoBitacora As Long, ByVal idMovimientoAvance As Long) As Fenleza.frmDatos
        Dim ven As OpenFormEntry

        Dim f As Fenleza.frmDatos
        For Each ven In OpenFormsCollection
            ' The match compares IndiceOrigen on the form itself, not on the entry. And evaluates
            ' all four comparisons rather than stopping at the first that fails.
            If ven.FormName = NombreVentana And ven.RecordId = idRegistro And ven.ParentId = subId And ven.Form.IndiceOrigen = indiceOrigen Then

                f = ven.Form
                ' Only resizable windows get their saved state back. Fixed-border windows always
                ' return Normal, so they never reappear minimized or maximized.
                If ven.Form.FormBorderStyle = FormBorderStyle.Sizable Then
                    f.WindowState = ven.SavedWindowState
                Else
                    f.WindowState = FormWindowState.Normal
                End If


                ' If showing a stale entry throws, that entry is closed and the scan continues, so
                ' the call can still end by building a fresh window below.
                Try
                    f.Show()
                    f.Activate()
                    Return ven.Form
                Catch
                    CloseOpenForm(indiceOrigen, NombreVentana, idRegistro, subId)
                End Try
                f = Nothing
            End If
        Next

        Dim form As Fenleza.frmDatos = NewFormForName(NombreVentana)

        Dim nv As New OpenFormEntry
        With nv

            .FormName = NombreVentana
            .Form = form
            .RecordId = idRegistro
            .ParentId = subId
            ' New entries start Maximized. SetFormWindowState later records the state the user
            ' leaves the window in, and reuse restores it.
            .SavedWindowState = FormWindowState.Maximized
            .SavedHandler = ventanaGuardado
            .NavigateHandler = anteriorSiguiente
            .Form.IndiceOrigen = indiceOrigen

        End With

        ' Registered before Cargar runs, so if the load disposes the form, the Else branch at the
        ' end can still find and remove the entry by the same key.
        OpenFormsCollection.Add(nv, NombreVentana & CStr(idRegistro) & CStr(subId) & CStr(indiceOrigen))

        ' The placement copy below matches earlier windows by this Name, so windows opened under
        ' different names never share placement even when they use the same class.
        form.Name = NombreVentana

        ' The same delegate objects are kept in the entry so that CloseOpenForm can detach exactly
        ' these handlers.
        AddHandler form.VentanaGuardado, ventanaGuardado
        AddHandler form.AnteriorSiguiente, anteriorSiguiente

        ' Only Cargar2, used when cargarAsincrono is True, receives idDocumento, grTipoBitacora
        ' and idMovimientoAvance; Cargar takes neither.
        If Not cargarAsincrono Then
            form.Cargar(subId, idRegistro, filaEnlace, idLineaFlujoTrabajo, idDocumentacionLista, IdRegistroPlantilla, tipoObjeto, objLineaFlujoTrabajo)
        Else
            form.Cargar2(subId, idRegistro, filaEnlace, idLineaFlujoTrabajo, idDocumentacionLista, IdRegistroPlantilla, idDocumento, grTipoBitacora, idMovimientoAvance, tipoObjeto, objLineaFlujoTrabajo)
        End If

        ' A disposed form after loading means the load gave up; the entry is dropped and Nothing
        ' goes back to the caller.
        If Not form.IsDisposed Then

            ' Windows that StartPosition centres on their parent or on the screen keep that
            ' placement and do not copy another window's.
            If form.StartPosition <> FormStartPosition.CenterParent And form.StartPosition <> FormStartPosition.CenterScreen Then

                Dim vve As OpenFormEntry

                ' Runs from Count - 1 down to 1, so the entry just added at Count is skipped.
                ' Example: entry 1 is a Normal frmClCliente at (40,60), entry 2 a Maximized one,
                ' entry 3 the new one. At i = 2 the new window becomes Maximized and the loop goes
                ' on. At i = 1 it becomes Normal, takes that window's bounds and the loop stops.
                For i As Integer = OpenFormsCollection.Count - 1 To 1 Step -1
                    vve = DirectCast(OpenFormsCollection.Item(i), OpenFormEntry)
                    If vve.Form.WindowState <> FormWindowState.Minimized Then
                        If vve.Form.Name = NombreVentana Then

                            ' The state is copied only from windows that can be maximized.
                            If vve.Form.MaximizeBox AndAlso form.WindowState <> vve.Form.WindowState Then
                                form.WindowState = vve.Form.WindowState
                            End If

                            ' Bounds come only from a non-maximized window, and the first such
                            ' window ends the search.
                            If vve.Form.WindowState <> FormWindowState.Maximized Then
                                form.Left = vve.Form.Left
                                form.Top = vve.Form.Top
                                form.Height = vve.Form.Height
                                form.Width = vve.Form.Width
                                Exit For
                            End If

                        End If
                    End If
                Next

            End If

            ' Without an owner, the window stands alone and gets focus through DarFoco. With
            ' ctrControlOrigen, it is owned by that control's window and kept out of the taskbar.
            If ctrControlOrigen Is Nothing Then
                form.Show()
                Functions.DarFoco(CType(form, Control), False)

            Else
                form.ShowInTaskbar = False
                form.Show(CType(ctrControlOrigen, IWin32Window))
            End If

            nv = Nothing
            Return form

        Else

            CloseOpenForm(indiceOrigen, NombreVentana, idRegistro, subId)
            nv = Nothing
            Return Nothing

        End If
    End Function

    ''' <summary>
    ''' The launcher table: a new window, not yet loaded, of the class a name stands for; Nothing for a
    ''' name the table doesn't hold.
    ''' </summary>
    Friend Function NewFormForName(ByVal NombreVentana As String) As Fenleza.frmDatos
        ' Stays Nothing for any name that no case below matches.
        Dim form As Fenleza.frmDatos = Nothing

        ' Several names map to the same class, and the form tells them apart through form.Name,
        ' set by CreateOrShowForm. A name opens the window whose own load (Cargar) reads the id and
        ' the values its callers pass: the kind of record, the type or option arguments it checks,
        ' the workflow line it reads. A name with no case leaves form as Nothing, and the With block
        ' there then fails on .Form.IndiceOrigen; the names callers pass that no window here fits
        ' are listed, with their callers, in the README.
        Select Case NombreVentana

            Case "frmClCliente" : form = New Fenleza.frm_clCliente
            Case "frmAlProducto" : form = New Fenleza.frm_alProducto
            Case "frmAlServicio" : form = New Fenleza.frm_alServicio
            Case "frmAlPaquete" : form = New Fenleza.frm_alPaquete
            Case "frmAlGrupoCompatible" : form = New Fenleza.frm_alGrupoCompatible
            Case "frmCmFacturaCompraGastosVarios" : form = New DocumentEntryForm
            Case "frmVnFacturaVentaGastosVarios" : form = New DocumentEntryForm
            Case "frmVnFacturaVentaServicio" : form = New DocumentEntryForm
            Case "frmCmFacturaCompraServicio" : form = New DocumentEntryForm
            Case "frmAlMovimientoEntradaInventario" : form = New Fenleza.frm_alMovimiento
            Case "frmAlMovimientoSalidaInventario" : form = New Fenleza.frm_alMovimiento
            Case "frmAlMovimientoServicio" : form = New Fenleza.frm_alMovimiento
            Case "frmCmSolicitudCompra" : form = New Fenleza.frm_cmCompra
            Case "frmCmCompra" : form = New Fenleza.frm_cmCompra
            Case "frmCmFacturaRH" : form = New DocumentEntryForm
            Case "frmCmOrdenCompra" : form = New Fenleza.frm_cmCompra
            Case "frmCmPagoeInternetCreditoInversion" : form = New Fenleza.frm_dcPago
            Case "frmDcPago" : form = New Fenleza.frm_dcPago
            Case "frmAcAccionSeguimiento" : form = New Fenleza.frm_acAccionSeguimiento
            Case "frmAcNotaMensaje" : form = New Fenleza.frm_acNotaMensaje
            Case "frmAcActividad" : form = New Fenleza.frm_acActividad
            Case "frmAtTicketAtencion" : form = New Fenleza.frm_atTicketAtencion
            Case "frmAtOrdenTrabajo" : form = New Fenleza.frm_atOrdenTrabajo
            Case "frmVnFacturaVenta" : form = New DocumentEntryForm
            Case "frmVnEntrega" : form = New Fenleza.frm_vnEntrega
            Case "frmAtConclusionOrdenTrabajo" : form = New Fenleza.frm_atConclusionOrdenTrabajo
            Case "frmFlConclusion" : form = New Fenleza.frm_flConclusion
            Case "frmCmRecepcion" : form = New FollowUpForm
            Case "frmVnPresupuesto" : form = New Fenleza.frm_vnPresupuesto
            Case "frmVnVentaMostrador" : form = New Fenleza.frm_vnPresupuesto
            Case "frmAlListaPrecio" : form = New Fenleza.frm_alListaPrecios
            Case "frmSrServicioNumeroSerie" : form = New Fenleza.frm_srServicioNumeroSerie
            Case "frmSrCondicionContrato" : form = New Fenleza.frm_srCondicionContrato
            Case "frmSrContrato" : form = New Fenleza.frm_srContrato
            Case "frmSrTomaLectura" : form = New Fenleza.frm_srTomaLectura
            Case "frmAcAviso" : form = New Fenleza.frm_acAviso
            Case "frmAlTipoCambio" : form = New Fenleza.frm_alTipoCambio
            Case "frmRFolioFiscal" : form = New Fenleza.frm_rFolioFiscal
            Case "frmRFolioFiscalDetalle" : form = New Fenleza.frm_rFolioFiscalDetalle
            Case "frmDcPagoPagar" : form = New Fenleza.frm_dcPagoPagar
            Case "frmCrMensaje" : form = New Fenleza.frm_crMensaje
            Case "frmAlCategoriaModelo" : form = New Fenleza.frm_alCategoriaModelo
            Case "frmClProductoCompetencia" : form = New Fenleza.frm_clProductoCompetencia
            Case "frmFlFlujoTrabajo" : form = New Fenleza.frm_flFlujoTrabajo
            Case "frmAcDocumentacion" : form = New Fenleza.frm_acDocumentacion
            Case "frmRFacturacion" : form = New Fenleza.frm_rFacturacion
            Case "frmRFacturacionLaborServicio" : form = New Fenleza.frm_rFacturacion
            Case "frmRExistenciaFisica" : form = New Fenleza.frm_rExistenciaFisica
            Case "frmRCobranzaVencida" : form = New Fenleza.frm_rCobranza
            Case "frmRCobranzaNoVencida" : form = New Fenleza.frm_rCobranza
            Case "frmROrdenesTrabajo" : form = New Fenleza.frm_rOrdenesTrabajo
            Case "frmRPronosticoPartes" : form = New Fenleza.frm_rPronosticoPartes
            Case "frmRPagos" : form = New Fenleza.frm_rPagos
            Case "frmRPagosPendientes" : form = New Fenleza.frm_rPagos
            Case "frmRProductoPendiente" : form = New Fenleza.frm_rProductoPendiente
            Case "frmRExistenciaMinima" : form = New Fenleza.frm_rExistenciaMinima
            Case "frmCrPlantillaCorreo" : form = New Fenleza.frm_crPlantillaCorreo
            Case "frmRLaborVenta" : form = New Fenleza.frm_rLaborVenta
            Case "frmRDetalleVentas" : form = New Fenleza.frm_rDetalleVentas
            Case "frmRDetalleVentasIndividual" : form = New Fenleza.frm_rDetalleVentas
            Case "frmRInventarioResumen" : form = New Fenleza.frm_rInventarioResumen
            Case "frmRDetallePedidos" : form = New Fenleza.frm_rDetallePedidos
            Case "frmRDetallePedidosIndividual" : form = New Fenleza.frm_rDetallePedidos
            Case "frmRDetallePedidosAbiertos" : form = New Fenleza.frm_rDetallePedidos
            Case "frmRDetallePresupuestos" : form = New Fenleza.frm_rDetalleCotizaciones
            Case "frmRRevisionDocumentos" : form = New Fenleza.frm_rDocumentosProceso
            Case "frmRRendimintoPartes" : form = New Fenleza.frm_rRendimientoPartes
            Case "frmREmbarques" : form = New Fenleza.frm_rEmbarques
            Case "frmRBitacora" : form = New Fenleza.frm_rBitacora
            Case "frmRClientesDatosGenerales" : form = New Fenleza.frm_rClientes
            Case "frmRClientesContactos" : form = New Fenleza.frm_rClientes
            Case "frmRTicketsAtencion" : form = New Fenleza.frm_rTicketAtencion
            Case "frmRActividades" : form = New Fenleza.frm_rActividades
            Case "frmRAgenda" : form = New Fenleza.frm_rAgenda
            Case "frmAlUbicacionInicial" : form = New Fenleza.frm_alUbicacionInicial
            Case "frmRMovimientos" : form = New Fenleza.frm_rMovimientos
            Case "frmCrContacto" : form = New Fenleza.frm_crContacto
            Case "frmRServicioNumeroSerie" : form = New Fenleza.frm_rServicioNumeroSerie
            Case "frmRCoberturaServicio" : form = New Fenleza.frm_rCoberturaServicio
            Case "frmREventoServicio" : form = New Fenleza.frm_rEventoServicio
            Case "frmFlActividadGeneral" : form = New Fenleza.frm_flActividadGeneral
            Case "frmCrCuentaCorreo" : form = New Fenleza.frm_crCuentaCorreo
            Case "frmClSeguimientoHistorial" : form = New Fenleza.frm_clSeguimientoHistorial
            Case "frmRRutaTrabajo" : form = New Fenleza.frm_rRutaTrabajo
            Case "frm_alMovimiento" : form = New Fenleza.frm_alMovimiento
            Case "Traspaso" : form = New Fenleza.frm_alMovimiento
            Case "Compra" : form = New Fenleza.frm_cmCompra
            Case "frm_Compra" : form = New Fenleza.frm_cmCompra
            Case "frm_Solicitud" : form = New Fenleza.frm_cmCompra
            Case "Ventas" : form = New Fenleza.frm_alProducto
            Case "frm_FichaEntidad40" : form = New Fenleza.frm_alProducto
            Case "frmProductos" : form = New Fenleza.frm_alProducto
            Case "Espere por favor." : form = New Fenleza.frm_alProducto
            Case "producto_lista" : form = New Fenleza.frm_alProducto
            Case "CambioTipoDocumento" : form = New DocumentEntryForm
            Case "Pedido" : form = New DocumentEntryForm
            Case "frmPedido" : form = New DocumentEntryForm
            Case "frmPedidos" : form = New DocumentEntryForm
            Case "frmFichaPedidos" : form = New DocumentEntryForm
            Case "frm_Pedido" : form = New DocumentEntryForm
            Case "frm_Albaran" : form = New DocumentEntryForm
            Case "frm_Factura" : form = New DocumentEntryForm
            Case "frm_Devolucion" : form = New DocumentEntryForm
            Case "frm_Abono" : form = New DocumentEntryForm
            Case "frm_FacturaProveedor" : form = New DocumentEntryForm
            Case "frm_PedidosDetalle" : form = New DocumentEntryForm
            Case "Ver_Remision" : form = New DocumentEntryForm
            Case "Ver_Embarque" : form = New DocumentEntryForm
            Case "Ver_Factura" : form = New DocumentEntryForm
            Case "Ver_Factura_Global" : form = New DocumentEntryForm
            Case "Ver_NotaCredito" : form = New DocumentEntryForm
            Case "Ver_Nota_Interna" : form = New DocumentEntryForm
            Case "frm_oFacturaCXP" : form = New DocumentEntryForm
            Case "frm_oNotas" : form = New DocumentEntryForm
            Case "frm_Oferta" : form = New Fenleza.frm_vnPresupuesto
            Case "frm_Presupuesto" : form = New Fenleza.frm_vnPresupuesto
            Case "Modelo" : form = New Fenleza.frm_vnPresupuesto
            Case "frm_Cobro" : form = New Fenleza.frm_dcPagoPagar
            Case "frm_AnticipoDetalle" : form = New Fenleza.frm_dcPagoPagar
            Case "frm_oCobranzaCXC" : form = New Fenleza.frm_dcPagoPagar
            Case "CMRequisitoCaracteristica" : form = New Fenleza.frm_clCliente
            Case "Seguimiento" : form = New Fenleza.frm_clCliente
            Case "2.1.1.1" : form = New Fenleza.frm_clCliente
            Case "frm_crTicketEncuesta" : form = New Fenleza.frm_clCliente
            Case "Fenleza" : form = New Fenleza.frm_clCliente
            Case "frmVentasFicha" : form = New Fenleza.frm_clCliente
            Case "ListadoPrograma" : form = New Fenleza.frm_clCliente
            Case "Navegación" : form = New Fenleza.frm_clCliente
            Case "rEventoServicio" : form = New Fenleza.frm_clCliente
            Case "clGuardarHistorial" : form = New Fenleza.frm_clCliente
            Case "apCliente" : form = New Fenleza.frm_clCliente
            Case "frm_ClienteGeneral" : form = New Fenleza.frm_clCliente
            Case "Fechas de Asistente" : form = New Fenleza.frm_crMensaje
            Case "Oportunidad" : form = New Fenleza.frm_crMensaje
            Case "acAbrirFlujoTrabajo" : form = New Fenleza.frm_flFlujoTrabajo
            Case "Descartar_Borrado" : form = New Fenleza.frm_flFlujoTrabajo
            Case "ComunicadoGeneral" : form = New Fenleza.frm_flActividadGeneral
            Case "objActividad" : form = New Fenleza.frm_acActividad
            Case "MostrarActividad" : form = New Fenleza.frm_acActividad
            Case "frm_Calendario" : form = New Fenleza.frm_acActividad
            Case "{NETSUITE}" : form = New Fenleza.frm_clSeguimientoHistorial
            Case "frm_atTicketProceso" : form = New Fenleza.frm_atOrdenTrabajo
            Case "frm_Incidencia" : form = New Fenleza.frm_atTicketAtencion
            Case "frm_IncidenciaLinea" : form = New Fenleza.frm_atTicketAtencion
            Case "frm_IncidenciaProveedorLinea" : form = New Fenleza.frm_atTicketAtencion
            Case "frm_Contrato" : form = New Fenleza.frm_srContrato
            Case "frm_ContratoRenovacion" : form = New Fenleza.frm_srContrato
            Case "frm_ContratoLinea" : form = New Fenleza.frm_srCondicionContrato
            Case "rCondicionContrato" : form = New Fenleza.frm_srCondicionContrato
            Case "frm_Recepcion" : form = New FollowUpForm
            Case "frm_Seguimiento" : form = New FollowUpForm
            Case "objCaptura.ffProductos" : form = New Fenleza.frm_alListaPrecios
            Case "lista" : form = New Fenleza.frm_alListaPrecios
            Case "lista_cliente" : form = New Fenleza.frm_alListaPrecios
            Case "clave_estatus" : form = New Fenleza.frm_alListaPrecios
            Case "MostrarCuentaCampana" : form = New Fenleza.frm_crContacto
            Case "CMDFOLIOFISCALPERIODO" : form = New Fenleza.frm_rFolioFiscalDetalle
            Case "frm_rMovimientos" : form = New Fenleza.frm_rMovimientos
            Case "frm_rInventarioResumen" : form = New Fenleza.frm_rInventarioResumen
            Case "frm_rExistenciaFisica" : form = New Fenleza.frm_rExistenciaFisica
            Case "frm_rDetalleCotizaciones" : form = New Fenleza.frm_rDetalleCotizaciones
            Case "frm_rDocumentosProceso" : form = New Fenleza.frm_rDocumentosProceso
            Case "frm_rBitacora" : form = New Fenleza.frm_rBitacora
            Case "rActividades" : form = New Fenleza.frm_rActividades
            Case "Frm_rAgenda" : form = New Fenleza.frm_rAgenda
            Case "frm_rCoberturaServicio" : form = New Fenleza.frm_rCoberturaServicio
            Case "frm_rEventoServicio" : form = New Fenleza.frm_rEventoServicio
            Case "SETQUITAPerfil" : form = New Fenleza.frm_rDetallePedidos
            Case "SETQUITAPerfilVencimientos" : form = New Fenleza.frm_rDetallePedidos
            Case "SETQUITAPerfilPresupuesto" : form = New Fenleza.frm_rDetallePedidos
            Case "Ver_NotaInterna" : form = New Fenleza.frm_rEmbarques
            Case "Contenidos" : form = New Fenleza.frm_rLaborVenta
            Case "Personas_Clientes_Ocultos" : form = New Fenleza.frm_rDetalleVentas
            Case "Personas_Recepciones_Traslados_Filtros" : form = New Fenleza.frm_rDetalleVentas

        End Select
        Return form
    End Function

    ''' <summary>
    ''' Looks up the key directly instead of scanning, and returns Nothing when it is absent.
    ''' Example: ("frmDcPago", 7, 3) with any source index looks up "frmDcPago730", because the
    ''' nonzero subId forces the index to 0.
    ''' </summary>
    Friend Function FindOpenEntry(ByVal indiceOrigen As Long, ByVal NombreVentana As String, ByVal idRegistro As Long, ByVal subId As Long) As OpenFormEntry
        If subId <> 0 Then indiceOrigen = 0
        If Not OpenFormsCollection.Contains(NombreVentana & CStr(idRegistro) & CStr(subId) & CStr(indiceOrigen)) Then Return Nothing
        Return DirectCast(OpenFormsCollection.Item(NombreVentana & CStr(idRegistro) & CStr(subId) & CStr(indiceOrigen)), OpenFormEntry)
    End Function
    ''' <summary>
    ''' Re-keys an open window when its parent id changes from subIdAnterior to subId. Nothing
    ''' happens when no entry exists under the old key or when the two ids are equal. The old lock
    ''' row is deleted only when the old parent id was positive.
    ''' </summary>
    Friend Sub MoveOpenEntry(ByVal indiceOrigen As Long, ByVal NombreVentana As String, ByVal idRegistro As Long, ByVal subId As Long, ByVal subIdAnterior As Long)
        ' Normalizes against the old parent id, because that is the id the existing key was built
        ' with.
        If subIdAnterior <> 0 Then indiceOrigen = 0
        If Not OpenFormsCollection.Contains(NombreVentana & CStr(idRegistro) & CStr(subIdAnterior) & CStr(indiceOrigen)) Then Exit Sub
        If subId = subIdAnterior Then Exit Sub
        Dim nv As OpenFormEntry
        Dim ven As OpenFormEntry = DirectCast(OpenFormsCollection.Item(NombreVentana & CStr(idRegistro) & CStr(subIdAnterior) & CStr(indiceOrigen)), OpenFormEntry)
        ' A new entry is built instead of editing ven. The old entry is only removed from the
        ' collection, never disposed, so the form both entries point to stays alive.
        nv = New OpenFormEntry
        With nv
            .SavedHandler = ven.SavedHandler
            .NavigateHandler = ven.NavigateHandler
            .RecordId = ven.RecordId
            .Form = ven.Form
            .ParentId = subId
            .FormName = ven.FormName
            .SavedWindowState = ven.SavedWindowState
            ' The form's source index is reset to 0 to match the new key's last part.
            .Form.IndiceOrigen = 0
        End With
        Dim fechaHora As DateTime = Connection.HoraServidor
        If subIdAnterior > 0 Then
            Connection.Ejecutar("Delete From TbSesionBloqueo Where IdSistema = " & CStr(LicenseManager.CurrentUser.ID) & " And IdModulo = """ & NombreVentana & """ And IdRegistro = " & CStr(idRegistro) & " And IdUsuario = " & CStr(subIdAnterior), False)
        End If

        OpenFormsCollection.Remove(NombreVentana & CStr(idRegistro) & CStr(subIdAnterior) & CStr(indiceOrigen))
        ' The new key always ends in 0. Lookups reach it with a nonzero subId automatically; with
        ' subId 0 they must also pass index 0.
        OpenFormsCollection.Add(nv, NombreVentana & CStr(idRegistro) & CStr(subId) & CStr(0))
        nv = Nothing
        ven = Nothing
    End Sub

    ''' <summary>
    ''' Same reuse path as the start of CreateOrShowForm, but it never creates a window. It returns
    ''' Nothing when there is no live match, including when the only match threw on Show and was
    ''' closed.
    ''' </summary>
    Friend Function ShowExistingForm(ByVal indiceOrigen As Long, ByVal NombreVentana As String, ByVal idRegistro As Long, ByVal subId As Long) As Fenleza.frmDatos
        If subId <> 0 Then indiceOrigen = 0
        Dim ven As OpenFormEntry

        For Each ven In OpenFormsCollection
            If ven.FormName = NombreVentana And ven.RecordId = idRegistro And ven.ParentId = subId And ven.Form.IndiceOrigen = indiceOrigen Then

                Dim f As Fenleza.frmDatos = ven.Form
                If ven.Form.FormBorderStyle = FormBorderStyle.Sizable Then
                    f.WindowState = ven.SavedWindowState
                Else
                    f.WindowState = FormWindowState.Normal
                End If
                Try
                    f.Show()
                    f.Activate()
                    Return ven.Form
                Catch
                    CloseOpenForm(indiceOrigen, NombreVentana, idRegistro, subId)
                End Try
                f = Nothing
            End If
        Next

        Return Nothing

    End Function
    ''' <summary>
    ''' Records the state a window should come back in. Minimized is ignored, so a reused window
    ''' never returns minimized, and a key not in the collection is ignored too.
    ''' </summary>
    Friend Sub SetFormWindowState(ByVal indiceOrigen As Long, ByVal NombreVentana As String, ByVal idRegistro As Long, ByVal subId As Long, ByVal windowState As FormWindowState)

        If subId <> 0 Then indiceOrigen = 0

        If windowState = FormWindowState.Minimized Then Exit Sub
        If Not OpenFormsCollection.Contains(NombreVentana & CStr(idRegistro) & CStr(subId) & CStr(indiceOrigen)) Then Exit Sub

        DirectCast(OpenFormsCollection.Item(NombreVentana & CStr(idRegistro) & CStr(subId) & CStr(indiceOrigen)), OpenFormEntry).SavedWindowState = windowState

    End Sub
    ''' <summary>
    ''' Clears the lock row, detaches the save and navigation handlers, disposes the entry and its
    ''' form, and removes the key. Any exception inside is swallowed, and LimpiarMemoria runs either
    ''' way. A key not in the collection returns before any of this.
    ''' </summary>
    Friend Sub CloseOpenForm(ByVal indiceOrigen As Long, ByVal NombreVentana As String, ByVal idRegistro As Long, ByVal subId As Long)

        If subId <> 0 Then indiceOrigen = 0
        If Not OpenFormsCollection.Contains(NombreVentana & CStr(idRegistro) & CStr(subId) & CStr(indiceOrigen)) Then Exit Sub

        Try

            ' Runs before the form is disposed. With subId 0 the lock call does nothing, since
            ' SetRecordOpenState needs a positive id.
            SetRecordOpenState(NombreVentana, idRegistro, subId, False)

            Dim nv As OpenFormEntry = DirectCast(OpenFormsCollection.Item(NombreVentana & CStr(idRegistro) & CStr(subId) & CStr(indiceOrigen)), OpenFormEntry)

            ' These are the delegates stored when the window was created, so RemoveHandler matches
            ' what AddHandler attached.
            RemoveHandler nv.Form.VentanaGuardado, nv.SavedHandler
            RemoveHandler nv.Form.AnteriorSiguiente, nv.NavigateHandler

            ' Disposing the entry disposes nv.Form through OpenFormEntry.ReleaseForm.
            nv.Dispose()
            OpenFormsCollection.Remove(NombreVentana & CStr(idRegistro) & CStr(subId) & CStr(indiceOrigen))
            nv = Nothing

            Dim ff As Fenleza.frmDatos
            If OpenFormsCollection.Count > 0 Then
                ff = DirectCast(OpenFormsCollection.Item(OpenFormsCollection.Count), OpenFormEntry).Form
                ff = Nothing

                If subId > 0 Then

                    Connection.Ejecutar("Delete From TbSesionBloqueo Where IdSistema = " & CStr(LicenseManager.CurrentUser.ID) & " And IdModulo = """ & NombreVentana & """ And IdRegistro = " & CStr(idRegistro) & " And IdUsuario = " & CStr(subId), False)

                End If
            End If

        Catch

        End Try

        Functions.LimpiarMemoria()

    End Sub

    ''' <summary>
    ''' Passes celEmpresa to MostrarDatosEmpresa before reading its fields, and the parameter is
    ''' ByRef, so what that call stores reaches the caller even when contenedor is Nothing. Only
    ''' with a container does it add a right-docked, auto-sized table. The table holds a zero-height
    ''' logo panel and three bold white labels: legal name - trade name, the formatted RFC, and the
    ''' current user's name.
    ''' </summary>
    Friend Sub ShowCompanyHeader(ByVal numeroEmpresa As Long, ByRef celEmpresa As DrataLor.Estructuras.celEmpresa, ByVal contenedor As System.Windows.Forms.Control)
        Variables.MostrarDatosEmpresa(Connection, celEmpresa, numeroEmpresa, False)
        If contenedor Is Nothing = False Then

            Dim tlEmpresa As System.Windows.Forms.TableLayoutPanel
            Dim panelLogo As System.Windows.Forms.Panel

            tlEmpresa = New System.Windows.Forms.TableLayoutPanel()
            With tlEmpresa
                .BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
                .BackColor = System.Drawing.Color.Transparent
                .Padding = New System.Windows.Forms.Padding(10)
                .Dock = System.Windows.Forms.DockStyle.Right
                .AutoSize = True
                .ColumnCount = 1
                .ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.AutoSize))
                ' Four rows: a zero-height first row, then three auto-sized rows for the labels.
                .RowCount = 4
                .RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 0))
                For i As Integer = 1 To 3
                    .RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.AutoSize))
                Next
                .Name = "TlEmpresa"
            End With

            panelLogo = New System.Windows.Forms.Panel
            panelLogo.Name = "PnLogo"
            panelLogo.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
            panelLogo.Height = 0
            panelLogo.Dock = System.Windows.Forms.DockStyle.Right
            panelLogo.Width = 60
            tlEmpresa.Controls.Add(panelLogo)

            ' AddHeaderLabel adds its own "LB" prefix, so these labels end up named
            ' LBLBRazonSocial, LBLBRfc and LBLBSistema.
            AddHeaderLabel(tlEmpresa, "LBRazonSocial", celEmpresa.RazonSocial & " - " & celEmpresa.NombreComercial, 10, System.Drawing.Color.White, DockStyle.Right)
            AddHeaderLabel(tlEmpresa, "LBRfc", Functions.Formato(celEmpresa.RFC, DrataLor.Estructuras.tvTipoCampo.RFC, 0, True, False), 8, System.Drawing.Color.White, DockStyle.Right)
            AddHeaderLabel(tlEmpresa, "LBSistema", LicenseManager.CurrentUser.Nombre, 8, System.Drawing.Color.White, DockStyle.Right)

            contenedor.Controls.Add(tlEmpresa)

            tlEmpresa = Nothing

        End If
    End Sub

    ''' <summary>
    ''' Builds the left header: a table with filas label lines, under the hidden name the windows
    ''' look it up by, and beside it a hidden panel holding the PnLogo color strip. SetPanelValue
    ''' shows that panel when a color is given.
    ''' </summary>
    Friend Sub BuildSidebarPanel(ByVal contenedor As System.Windows.Forms.Control, ByVal filas As Integer)
        Dim i As Integer
        Dim pnLogo As System.Windows.Forms.Panel
        Dim tlFicha As New System.Windows.Forms.TableLayoutPanel()
        With tlFicha
            .BackColor = System.Drawing.Color.Transparent
            .Padding = New System.Windows.Forms.Padding(10)
            .Dock = System.Windows.Forms.DockStyle.Left
            .AutoSize = True
            .ColumnCount = 1
            ' filas sets the row count. With filas below 2 the loop below adds no further lines
            ' and only the first title label is created.
            .RowCount = filas
            .ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.AutoSize))

            For i = 1 To filas
                .RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.AutoSize))
            Next

            .Name = StringDecoder.GetString(-943674371)
        End With

        AddHeaderLabel(tlFicha, StringDecoder.GetString(-943628425), String.Empty, 12, System.Drawing.Color.White, DockStyle.Left)
        For i = 2 To filas
            AddHeaderLabel(tlFicha, "LBTituloLinea" & CStr(i), String.Empty, 8, System.Drawing.Color.White, DockStyle.Left)
        Next

        contenedor.Controls.Add(tlFicha)

        Dim pn As System.Windows.Forms.Panel
        pn = New System.Windows.Forms.Panel
        With pn
            .BackColor = System.Drawing.Color.Transparent
            .Dock = DockStyle.Left
            ' The 40 by 20 minimum keeps the strip's column a fixed size beside the table.
            .MinimumSize = New System.Drawing.Size(40, 20)
            .Size = .MinimumSize
            .Padding = New System.Windows.Forms.Padding(15, 10, 0, 10)
        End With

        pnLogo = New System.Windows.Forms.Panel
        With pnLogo
            .BackColor = System.Drawing.Color.Transparent
            .Dock = System.Windows.Forms.DockStyle.Top
            .Height = 18
            .Name = "PnLogo"
        End With

        pn.Controls.Add(pnLogo)
        contenedor.Controls.Add(pn)
        pn.Visible = False

        ' The table is brought to the front so that, among the left-docked siblings, it docks
        ' after the strip panel and the strip sits to its left.
        tlFicha.BringToFront()
        tlFicha = Nothing
    End Sub

    ''' <summary>
    ''' Every name gets an "LB" prefix. Callers that already pass an LB-prefixed name, as
    ''' ShowCompanyHeader and BuildSidebarPanel do, get a doubled prefix, and SetPanelValue looks
    ''' labels up with the same doubling.
    ''' </summary>
    Friend Sub AddHeaderLabel(ByVal contenedor As System.Windows.Forms.Control, ByVal nombre As String, ByVal texto As String, ByVal tamaño As Integer, ByVal color As System.Drawing.Color, ByVal alineacion As DockStyle)
        Dim lb As New System.Windows.Forms.Label()

        With lb
            .Font = New System.Drawing.Font("Microsoft Sans Serif", tamaño, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point)
            .ForeColor = color
            .Text = texto
            .AutoSize = True
            .Name = "LB" & nombre
            .Dock = alineacion
        End With

        contenedor.Controls.Add(lb)
        lb = Nothing
    End Sub

    ''' <summary>
    ''' Adds a bold title label and a regular value label, both right-docked at 9.5 points and both
    ''' starting with titulo as text. The value label's name uses the same prefix SetFieldText looks
    ''' up, so SetFieldText later replaces its text. contenedor should be the TlDatos table from
    ''' CreateTwoColumnTable, where each call fills one two-column row.
    ''' </summary>
    Friend Sub AddLabelPair(ByVal contenedor As System.Windows.Forms.Control, ByVal nombre As String, ByVal titulo As String)
        Dim lb As System.Windows.Forms.Label
        Dim tamaño As Single
        lb = New System.Windows.Forms.Label
        tamaño = 9.5
        With lb
            .Font = New System.Drawing.Font("Microsoft Sans Serif", tamaño, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point)
            .ForeColor = System.Drawing.Color.Black
            .Text = titulo
            .AutoSize = True
            .Name = "LBTitulo" & nombre
            .Dock = DockStyle.Right
        End With
        contenedor.Controls.Add(lb)

        lb = New System.Windows.Forms.Label()
        With lb
            .Font = New System.Drawing.Font("Microsoft Sans Serif", tamaño, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
            .ForeColor = System.Drawing.Color.Black
            .Text = titulo
            .AutoSize = True
            .Name = StringDecoder.GetString(-943493049) & nombre
            .Dock = DockStyle.Right
        End With
        contenedor.Controls.Add(lb)
        lb = Nothing
    End Sub

    ''' <summary>
    ''' Sets the label "LB" &amp; nombre among contenedor's direct children, if present, and drives
    ''' the color strip found under contenedor.Parent. contenedor is therefore that header table,
    ''' and its parent is the control given to BuildSidebarPanel.
    ''' </summary>
    Friend Sub SetPanelValue(ByVal contenedor As System.Windows.Forms.Control, ByVal nombre As String, ByVal texto As String, ByVal colorArgb As Integer)
        If contenedor.Controls.ContainsKey("LB" & nombre) Then
            contenedor.Controls("LB" & nombre).Text = texto
        End If
        If colorArgb < -1 Then
            ' The search is recursive and starts from the parent, because the strip sits in a
            ' sibling panel rather than inside the label table.
            Dim ctr() As System.Windows.Forms.Control = contenedor.Parent.Controls.Find("PnLogo", True)
            If ctr.Length > 0 Then
                ctr(0).BackColor = System.Drawing.Color.FromArgb(colorArgb)
                ' The strip's parent is the hidden panel from BuildSidebarPanel, which is what
                ' actually toggles visibility.
                ctr(0).Parent.Visible = True
            End If
        ElseIf nombre = StringDecoder.GetString(-943628425) Then
            Dim ctr() As System.Windows.Forms.Control = contenedor.Parent.Controls.Find("PnLogo", True)
            If ctr.Length > 0 Then
                ctr(0).BackColor = System.Drawing.Color.Transparent
                ctr(0).Parent.Visible = False
            End If
        End If
    End Sub

    Friend Sub FillClientPanel(ByVal contenedor As System.Windows.Forms.Control, ByVal celCliente As DrataLor.Estructuras.celCliente)
        SetPanelValue(contenedor, StringDecoder.GetString(-943628425), celCliente.RazonSocial, celCliente.ColorClasificacion)
        SetPanelValue(contenedor, "LBTituloLinea2", celCliente.CodigoCliente & " - " & celCliente.NombreComercial, 0)
        SetPanelValue(contenedor, "LBTituloLinea3", Functions.Formato(celCliente.RFC, DrataLor.Estructuras.tvTipoCampo.RFC, 0, True, False), 0)
        ' The number parts appear only when non-empty. Calle "Norte", Exterior "12" and an empty
        ' Interior give "Norte Ext No 12".
        SetPanelValue(contenedor, "LBTituloLinea4", celCliente.Calle & CStr(IIf(celCliente.Exterior = String.Empty, String.Empty, " Ext No " & celCliente.Exterior)) & CStr(IIf(celCliente.Interior = String.Empty, String.Empty, " Int No " & celCliente.Interior)), 0)
        SetPanelValue(contenedor, "LBTituloLinea5", celCliente.Colonia, 0)
        SetPanelValue(contenedor, "LBTituloLinea6", celCliente.Municipio, 0)
        ' Estado "Sonora" with CodigoPostal "83000" gives "Sonora CP 83000"; an empty postal code
        ' leaves just the state.
        SetPanelValue(contenedor, "LBTituloLinea7", celCliente.Estado & CStr(IIf(celCliente.CodigoPostal = String.Empty, String.Empty, " CP " & celCliente.CodigoPostal)), 0)
    End Sub


    ''' <summary>
    ''' Finds the first control named TlDatos anywhere under contenedor and brings it to the front.
    ''' When contenedor is shorter than the table's preferred height, it grows to that height and
    ''' its parent to 10 pixels more. It never shrinks either one, and contenedor must have a parent
    ''' whenever it grows.
    ''' </summary>
    Friend Sub FitHeaderPanel(ByVal contenedor As System.Windows.Forms.Control)
        If contenedor.Controls.Find("TlDatos", True).Length > 0 Then
            Dim ctr As System.Windows.Forms.Control = contenedor.Controls.Find("TlDatos", True)(0)
            With contenedor
                ctr.BringToFront()

                If .Height < ctr.PreferredSize.Height Then
                    .Parent.Height = ctr.PreferredSize.Height + 10
                    .Height = ctr.PreferredSize.Height
                End If
            End With
        End If

    End Sub

    ''' <summary>
    ''' Replaces any existing TlDatos table with a new one that has an auto-sized label column, a
    ''' fixed 150-pixel value column and filas rows of 20 pixels, and returns it for AddLabelPair to
    ''' fill.
    ''' </summary>
    Friend Function CreateTwoColumnTable(ByVal contenedor As System.Windows.Forms.Control, ByVal filas As Integer) As System.Windows.Forms.Control

        Dim i As Integer

        If contenedor.Controls.Find("TlDatos", True).Length > 0 Then

            Dim ctr As System.Windows.Forms.Control = contenedor.Controls.Find("TlDatos", True)(0)

            ' Disposing a child removes it from ctr.Controls, so the count falls by one each pass
            ' until the loop ends.
            While ctr.Controls.Count > 0
                ctr.Controls.Item(ctr.Controls.Count - 1).Dispose()
            End While
            ' Disposing the old table also takes it out of its parent's Controls, so the new one
            ' is the only TlDatos left.
            ctr.Dispose()
            ctr = Nothing

        End If

        Dim tl As New TableLayoutPanel()
        With tl
            .BackColor = Color.Transparent
            .Padding = New System.Windows.Forms.Padding(10)
            .Dock = DockStyle.Left
            .AutoSize = True
            .ColumnCount = 2
            .RowCount = filas
            .ColumnStyles.Add(New ColumnStyle(SizeType.AutoSize))
            .ColumnStyles.Add(New ColumnStyle(SizeType.Absolute, 150))
            For i = 1 To filas
                .RowStyles.Add(New RowStyle(SizeType.Absolute, 20))
            Next
            .Name = "TlDatos"
        End With

        ' Added directly under contenedor, which is where SetFieldText's non-recursive lookup of
        ' TlDatos expects it.
        contenedor.Controls.Add(tl)

        Return tl

    End Function

    ''' <summary>
    ''' No checks are made: CreateTwoColumnTable and AddLabelPair must already have created the
    ''' table and the label, or the missing item comes back as Nothing and the Text assignment
    ''' throws.
    ''' </summary>
    Friend Sub SetFieldText(ByVal contenedor As System.Windows.Forms.Control, ByVal Nombre As String, ByVal texto As String)
        contenedor.Controls.Item("TlDatos").Controls.Item(StringDecoder.GetString(-943493049) & Nombre).Text = texto
    End Sub

#End Region

#Region "Timer"

    ''' <summary>
    ''' The Timer region's first helpers all delegate to MainForm.Tracker, so they need MainForm
    ''' assigned.
    ''' </summary>
    Friend Sub ResetMainSession()
        MainForm.Tracker.ToggleBlink()
    End Sub

    Friend Sub LoadMainSession()
        MainForm.Tracker.SyncWorkflowItems(Connection)
    End Sub


    ''' <summary>
    ''' Returns the tracker's ActiveKeys collection as the tracker holds it.
    ''' </summary>
    Friend Function GetSessionCollection() As Collection
        Return MainForm.Tracker.ActiveKeys
    End Function

    Friend Function CheckObjectAccess(ByVal idSubRegistro As Long, ByVal idRegistro As Long, ByVal tipoObjeto As DrataLor.Estructuras.dcTipoObjeto, ByVal objDatosCliente As Long, ByVal cerrarContacto As Boolean) As Boolean
        Return MainForm.Tracker.ProcessObjectAction(idSubRegistro, idRegistro, tipoObjeto, objDatosCliente, cerrarContacto)
    End Function


    ''' <summary>
    ''' Shows a tray balloon with no icon. A timeout of 0 leaves how long it stays to the system.
    ''' </summary>
    Friend Sub ShowBalloonNotice(ByVal titulo As String, ByVal texto As String)
        MainForm.TrayIcon.BalloonTipTitle = titulo
        MainForm.TrayIcon.BalloonTipText = texto
        MainForm.TrayIcon.BalloonTipIcon = System.Windows.Forms.ToolTipIcon.None
        MainForm.TrayIcon.ShowBalloonTip(0)
    End Sub

    Public Sub ReportEmailError(ByVal esError As Boolean, ByVal mensaje As String)
        MainForm.ReportMailError(esError, mensaje)
    End Sub

    ''' <summary>
    ''' Closes every open record window, newest first; each may ask to save. False when one of them
    ''' stays open.
    ''' </summary>
    Friend Function CanCloseApplication() As Boolean
        For i As Integer = OpenFormsCollection.Count To 1 Step -1
            ' If closing a window shrinks the collection, positions past its new end are skipped
            ' rather than read.
            If i > OpenFormsCollection.Count Then Continue For
            Dim f As Fenleza.frmDatos = DirectCast(OpenFormsCollection(i), OpenFormEntry).Form
            If f IsNot Nothing AndAlso Not f.IsDisposed Then
                f.Close()
                ' A window still visible and not disposed after Close refused to close; the
                ' remaining windows are left open and the answer is False.
                If Not f.IsDisposed AndAlso f.Visible Then Return False
            End If
        Next
        Return True
    End Function

    ''' <summary>Shows a window opened for an object type in front, restoring it when minimized.</summary>
    Friend Sub MostrarVentana(ByVal ventana As System.Windows.Forms.Form, ByVal tipoObjeto As DrataLor.Estructuras.dcTipoObjeto)
        If ventana Is Nothing OrElse ventana.IsDisposed Then Return
        If ventana.WindowState = FormWindowState.Minimized Then ventana.WindowState = FormWindowState.Normal
        ventana.Show()
        ventana.Activate()
    End Sub

    ''' <summary>
    ''' Opens one level of progress. It stops the sync timer, shows the detail panel, raises the
    ''' bar's maximum by 2 and advances it by 1, so the matching EndProgress supplies the second
    ''' step. Example from a fresh bar: two nested starts give maximum 4 and value 2, and two ends
    ''' bring the value to 4.
    ''' </summary>
    Friend Sub StartProgress()

        With MainForm

            ' Only the outermost call sets the starting status text.
            If progressCounter = 0 Then .StatusLabel.Text = "Iniciando Proceso..."

            .SyncTimer.Stop()

            progressCounter += 1

            .DetailPanel.Show()
            ' The maximum is raised before the value so that the value never exceeds the maximum.
            .LoadProgress.Maximum += 2
            .LoadProgress.Value += 1

        End With

    End Sub

    Friend Sub SetProgressText(ByVal mensaje As String)
        With MainForm
            .StatusLabel.Text = mensaje
        End With
    End Sub

    ''' <summary>
    ''' Closes one progress level and advances the bar by one step. The sync timer restarts only
    ''' when the outermost level closes.
    ''' </summary>
    Friend Sub EndProgress()

        With MainForm

            progressCounter -= 1

            .LoadProgress.Value += 1

            ' Clamped so an unmatched extra call cannot leave the counter below zero, which would
            ' keep the next balanced pair from ever reaching zero and restarting the timer.
            If progressCounter < 0 Then progressCounter = 0

            If progressCounter = 0 Then
                ' Stop then Start restarts the interval, so the first tick comes a full interval
                ' after the last process ends.
                .SyncTimer.Stop()
                .SyncTimer.Start()
            End If

        End With

    End Sub

    ''' <summary>
    ''' Resets the bar's maximum to 0 so the next StartProgress counts from zero. It does not touch
    ''' progressCounter or the timer.
    ''' </summary>
    Friend Sub HideProgress()

        With MainForm

            .DetailPanel.Hide()
            .LoadProgress.Maximum = 0
            .StatusLabel.Text = String.Empty

        End With

    End Sub


#End Region

#Region "Agenda"

    ''' <summary>
    ''' Shows the agenda modelessly, owned by ventana, then holds the caller in a DoEvents loop
    ''' until agenda.Abierto turns False. The Using block disposes the agenda once the loop ends.
    ''' DoEvents keeps the rest of the UI responsive, so other event handlers can run inside this
    ''' call.
    ''' </summary>
    Friend Sub ShowAgendaForm(ByVal ventana As System.Windows.Forms.Form, ByVal fechaHora As DateTime, ByVal idUsuario As Long)
        Dim agenda As Fenleza.frmAgenda
        Using nuevaAgenda As New Fenleza.frmAgenda
            agenda = nuevaAgenda
            agenda.Cargar(fechaHora, idUsuario)
            Functions.CentrarForma(ventana, CType(nuevaAgenda, System.Windows.Forms.Form))
            agenda.Show(ventana)
            agenda.Activate()
            Do While agenda.Abierto
                System.Windows.Forms.Application.DoEvents()
                System.Threading.Thread.Sleep(PollIntervalMs)
            Loop
            agenda = Nothing
        End Using
    End Sub

    ''' <summary>
    ''' Builds a record toolbar: a BTAbrirFicha button with tipo 2, then optional items with tipo 3
    ''' under it in a fixed order, each wired to mnContextual. The order is refresh and edit, new,
    ''' lock, delete, two preview items, one more preview item, the adjuntos item, alerts, print and
    ''' the extra option. The third preview item and the adjuntos item also need
    ''' MainForm.AccountVerified.
    ''' </summary>
    Friend Sub BuildToolbar(ByVal tc As System.Windows.Forms.ToolStrip, ByVal actualizar As Boolean, ByVal vistaPrevia As Boolean, ByVal nuevo As Boolean, ByVal alertas As Boolean, ByVal bloqueado As Boolean, ByVal adjuntos As Boolean, ByVal eliminar As Boolean, ByVal imprimir As Boolean, ByRef mnContextual As EventHandler, ByVal separadorFicha As Boolean, ByVal opcionAdicional As Boolean)

        If separadorFicha Then

            AddToolStripSeparator(tc, "SNAbrirFicha", String.Empty)

        End If

        ' The parent button gets no handler of its own; only the items under it are wired to
        ' mnContextual.
        AddToolStripButton(String.Empty, tc, "BTAbrirFicha", 26, "BTAbrirFicha", String.Empty, 0, Nothing, String.Empty, 2)


        If actualizar = True Then

            AddToolStripButton(String.Empty, tc, "BTRefrescar", 27, "Actualizar", String.Empty, 0, mnContextual, "BTAbrirFicha", 3)

        End If

        ' The edit item is also gated on actualizar, not on a flag of its own.
        If actualizar = True Then

            AddToolStripButton(String.Empty, tc, "BTEditar", 32, "Editar", String.Empty, 0, mnContextual, "BTAbrirFicha", 3)

        End If

        If nuevo = True Then

            AddToolStripButton(String.Empty, tc, StringDecoder.GetString(-943710420), 38, StringDecoder.GetString(-943710420), String.Empty, 0, mnContextual, "BTAbrirFicha", 3)

        End If

        If bloqueado = True Then

            ' The lock separator is added only when new, refresh or edit items already sit before
            ' it.
            If nuevo = True Or actualizar = True Then

                AddToolStripSeparator(tc, "SNCandado", "BTAbrirFicha")

            End If

            AddToolStripButton(String.Empty, tc, "BTBloqueado", 44, String.Empty, String.Empty, 0, mnContextual, "BTAbrirFicha", 3)

        End If


        If eliminar = True Then

            AddToolStripButton(String.Empty, tc, StringDecoder.GetString(-943643917), 53, StringDecoder.GetString(-943643917), String.Empty, 0, mnContextual, "BTAbrirFicha", 3)

        End If

        If vistaPrevia = True Then

            AddToolStripSeparator(tc, "SNVistaPrevia", "BTAbrirFicha")

            AddToolStripButton(String.Empty, tc, StringDecoder.GetString(-943657894), 16, StringDecoder.GetString(-943657894), String.Empty, 0, mnContextual, "BTAbrirFicha", 3)
            AddToolStripButton(String.Empty, tc, StringDecoder.GetString(-943657810), 52, StringDecoder.GetString(-943657810), String.Empty, 0, mnContextual, "BTAbrirFicha", 3)

        End If

        ' And rather than AndAlso, so MainForm.AccountVerified is read even when vistaPrevia is
        ' False, and MainForm must be set.
        If vistaPrevia And MainForm.AccountVerified Then

            AddToolStripButton(String.Empty, tc, StringDecoder.GetString(-943657808), 20, StringDecoder.GetString(-943657808), String.Empty, 0, mnContextual, "BTAbrirFicha", 3)

        End If
        If adjuntos And MainForm.AccountVerified Then

            AddToolStripButton(String.Empty, tc, StringDecoder.GetString(-943663356), 28, StringDecoder.GetString(-943663356), String.Empty, 0, mnContextual, "BTAbrirFicha", 3)

        End If

        If alertas Then

            AddToolStripSeparator(tc, "SNAlerta", "BTAbrirFicha")

            AddToolStripButton(String.Empty, tc, StringDecoder.GetString(-943589832), 29, StringDecoder.GetString(-943589832), String.Empty, 0, mnContextual, "BTAbrirFicha", 3)

        End If

        If imprimir Then

            AddToolStripButton(String.Empty, tc, "BTImprimir", 54, "Imprimir", String.Empty, 0, mnContextual, "BTAbrirFicha", 3)

        End If

        If opcionAdicional Then

            AddToolStripSeparator(tc, StringDecoder.GetString(-943492939), "BTAbrirFicha")

            ' Unlike the other items, this one's name and its text come from two different
            ' strings.
            AddToolStripButton(String.Empty, tc, StringDecoder.GetString(-943591298), 55, StringDecoder.GetString(-943524563), String.Empty, 0, mnContextual, "BTAbrirFicha", 3)

        End If

    End Sub


    ''' <summary>
    ''' Opens a window for each of the user's TbNota rows with IdVisibilidad 3 that is not already
    ''' open. The cascade position persists between calls; only ShowNotesForType resets it. With a
    ''' work area 1280 wide, the first note opens at (1030,200) and the next at (1005,225).
    ''' </summary>
    Friend Sub ShowOpenNotes(ByVal ventana As System.Windows.Forms.Form, ByVal idUsuario As Long)
        If noteLeft = 0 Then noteLeft = Screen.GetWorkingArea(MainForm).Width - 250
        If noteTop = 0 Then noteTop = 200
        Dim notas As Fenleza.frm_acNota
        Dim sSql As String = String.Empty
        sSql = "Select TbNota.* From TbNota Where IdVisibilidad = 3 And IdUsuario = " & CStr(idUsuario)
        Using dt As DataTable = Connection.Consultar(sSql, True)
            For Each dr As DataRow In dt.Rows
                ' A note already open is skipped and does not move the cascade.
                If Not OpenNotesCollection.Contains(CStr(dr.Item("IdNota"))) Then
                    Dim nuevaNota As New Fenleza.frm_acNota
                    notas = nuevaNota
                    notas.Cargar(dr)
                    notas.Left = noteLeft
                    notas.Top = noteTop
                    notas.Show(ventana)
                    notas = Nothing
                    ' Stored under its IdNota as text, the key CloseNote uses.
                    OpenNotesCollection.Add(nuevaNota, CStr(dr.Item("IdNota")))
                    noteLeft -= 25
                    noteTop += 25
                End If
            Next
        End Using
        ' Focus goes back to the owner window once the notes are shown.
        ventana.Activate()
    End Sub
    ''' <summary>
    ''' Returns at once when tipoObjeto and idUsuario are both 0. Otherwise it resets the cascade to
    ''' its start on every call and builds one of two queries. With tipoObjeto 0 the query uses the
    ''' current user's id; any other type also uses idUsuario and the type's numeric value. The rows
    ''' are then shown as in ShowOpenNotes.
    ''' </summary>
    Friend Sub ShowNotesForType(ByVal ventana As System.Windows.Forms.Form, ByVal tipoObjeto As DrataLor.Estructuras.dcTipoObjeto, ByVal idUsuario As Long)
        If tipoObjeto = 0 And idUsuario = 0 Then Exit Sub
        noteLeft = Screen.GetWorkingArea(MainForm).Width - 250
        noteTop = 200
        Dim sSql As String = String.Empty

        Dim notas As Fenleza.frm_acNota
        If tipoObjeto = 0 Then
            sSql = StringDecoder.GetString(-943492309) & CStr(LicenseManager.CurrentUser.ID) & " And IdTipoCuenta = " & CStr(CByte(0)) & StringDecoder.GetString(-943717017) & CStr(CByte(1)) & StringDecoder.GetString(-943492216) & CStr(CByte(6)) & StringDecoder.GetString(-943492195) & CStr(LicenseManager.CurrentUser.ID) & StringDecoder.GetString(-943492178)
        Else
            sSql = StringDecoder.GetString(-943492146) & CStr(idUsuario) & StringDecoder.GetString(-943642018) & CStr(CInt(tipoObjeto)) & " And IdTipoCuenta = " & CStr(CByte(0)) & StringDecoder.GetString(-943717017) & CStr(CByte(1)) & StringDecoder.GetString(-943492216) & CStr(CByte(6)) & StringDecoder.GetString(-943492195) & CStr(LicenseManager.CurrentUser.ID) & StringDecoder.GetString(-943492178)
        End If
        Using dt As DataTable = Connection.Consultar(sSql, True)
            For Each dr As DataRow In dt.Rows
                If Not OpenNotesCollection.Contains(CStr(dr.Item("IdNota"))) Then
                    Dim nuevaNota As New Fenleza.frm_acNota
                    notas = nuevaNota
                    notas.Cargar(dr)
                    notas.Left = noteLeft
                    notas.Top = noteTop
                    notas.Show(ventana)
                    notas = Nothing
                    OpenNotesCollection.Add(nuevaNota, CStr(dr.Item("IdNota")))
                    noteLeft -= 25
                    noteTop += 25
                End If
            Next
        End Using
        ventana.Activate()
    End Sub
    ''' <summary>
    ''' Disposes the note and removes its key. An id that is not in the collection makes Item throw
    ''' before anything is disposed.
    ''' </summary>
    Friend Sub CloseNote(ByVal idNota As Long)
        Dim notas As Fenleza.frm_acNota
        notas = CType(OpenNotesCollection.Item(CStr(idNota)), Fenleza.frm_acNota)
        notas.Dispose()
        notas = Nothing
        OpenNotesCollection.Remove(CStr(idNota))
    End Sub

#End Region

#Region "Bitacora"

    ''' <summary>
    ''' Runs checks, asks the user to confirm, then writes an audit row and deletes inside one
    ''' transaction. It returns 0 when a check blocks or the user says No, and 2 after the commit.
    ''' The first count, of TbBitacora rows with IdTipoBitacora 8, only shows a notice and never
    ''' blocks. The type-specific checks cover Compra, Movimiento, Usuario, Producto and Servicio;
    ''' other types go straight to the prompt.
    ''' </summary>
    Friend Function ConfirmObjectRemoval(ByVal idSubRegistro As Long, ByVal idRegistro As Long, ByVal tipoObjeto As DrataLor.Estructuras.dcTipoObjeto, ByVal descripcion As String, ByVal tipoObjetoBitacora As DrataLor.Estructuras.dcTipoObjeto) As Byte

        Dim TbVerificarActualizado As DataTable = Connection.Consultar("Select Count(1) NumeroCambios From TbBitacora Where IdSubRegistro = " & CStr(idSubRegistro) & " And IdRegistro = " & CStr(idRegistro) & StringDecoder.GetString(-943708889) & CStr(CInt(tipoObjeto)) & "  And IdTipoBitacora = 8", True)
        Using TbVerificarActualizado
            If CType(TbVerificarActualizado.Rows.Item(0).Item("NumeroCambios"), Long) > 0 Then
                MsgBox(Variables.MostrarSistema("Editar", 47), MsgBoxStyle.Information, "Fenleza")
            End If
        End Using

        Select Case tipoObjeto

            Case DrataLor.Estructuras.dcTipoObjeto.Compra, DrataLor.Estructuras.dcTipoObjeto.Movimiento

                Using tbVerificarExistencia As DataTable = Connection.Consultar("Select Count(*) NumeroCambios From TbMovimientoFila Where IdMovimiento = " & CStr(idRegistro) & " And IdEstado = " & CStr(CInt(tipoObjeto)) & " And IdSubRegistro = " & CStr(idSubRegistro), True)

                    ' A NULL count passes. Otherwise any count outside -0.1 to 0.1 blocks: a count
                    ' of 1 is over 0.1 and blocks, while 0 passes.
                    If Not tbVerificarExistencia.Rows.Item(0).IsNull("NumeroCambios") AndAlso (CDec(tbVerificarExistencia.Rows.Item(0).Item("NumeroCambios")) > 0.1D Or CDec(tbVerificarExistencia.Rows.Item(0).Item("NumeroCambios")) < -0.1D) Then

                        MsgBox(Variables.MostrarSistema("Editar", 57), MsgBoxStyle.Information, "Fenleza")

                        Return 0

                    End If

                End Using

                Using tbVerificarCuentas As DataTable = Connection.Consultar(StringDecoder.GetString(-943492392) & CStr(idRegistro) & " And IdTipoCuenta = " & CStr(602) & StringDecoder.GetString(-943717017) & CStr(601) & StringDecoder.GetString(-943489769) & CStr(CByte(5)) & StringDecoder.GetString(-943717017) & CStr(CByte(2)) & StringDecoder.GetString(-943695351), True)

                    If CDec(tbVerificarCuentas.Rows.Item(0).Item("NumeroCambios")) > 0 Then

                        MsgBox(Variables.MostrarSistema("Editar", 62), MsgBoxStyle.Information, "Fenleza")

                        Return 0

                    End If

                End Using

                Using tbVerificarVinculos As DataTable = Connection.Consultar(StringDecoder.GetString(-943489734) & CStr(idSubRegistro) & StringDecoder.GetString(-943703643) & CStr(idRegistro) & StringDecoder.GetString(-943489655), True)

                    If CDec(tbVerificarVinculos.Rows.Item(0).Item("NumeroCambios")) > 0 Then

                        MsgBox(Variables.MostrarSistema("Editar", 63), MsgBoxStyle.Information, "Fenleza")

                        Return 0

                    End If

                End Using

            Case DrataLor.Estructuras.dcTipoObjeto.Usuario

                Using tbVerificarExistencia As DataTable = Connection.Consultar("Select Count(*) NumeroCambios From TbMovimientoFila Where IdMovimientoAfectado = " & CStr(idRegistro) & StringDecoder.GetString(-943708889) & CStr(602) & StringDecoder.GetString(-943521746) & CStr(CByte(5)) & StringDecoder.GetString(-943717017) & CStr(CByte(2)) & StringDecoder.GetString(-943695351), True)
                    If CDec(tbVerificarExistencia.Rows.Item(0).Item("NumeroCambios")) > 0 Then
                        MsgBox(Variables.MostrarSistema("Editar", 58), MsgBoxStyle.Information, "Fenleza")
                        Return 0
                    End If

                End Using

            Case DrataLor.Estructuras.dcTipoObjeto.Producto, DrataLor.Estructuras.dcTipoObjeto.Servicio

                ' Any positive result from VerificarExistencia for the record blocks its removal.
                If Connection.VerificarExistencia(idRegistro, 0) > 0 Then

                    MsgBox(Variables.MostrarSistema("Editar", 64), MsgBoxStyle.Information, "Fenleza")
                    Return 0

                End If

                Using TbDocumentoListaNombre As DataTable = Connection.Consultar("Select Count(*) NumeroCambios From TbDocumentoListaNombre Where IdDocumentoListaNombre = " & CStr(idRegistro), True)

                    If CType(TbDocumentoListaNombre.Rows.Item(0).Item("NumeroCambios"), Long) > 0 Then

                        MsgBox(Variables.MostrarSistema("Editar", 65), MsgBoxStyle.Information, "Fenleza")
                        Return 0

                    End If

                End Using

        End Select

        ' DefaultButton2 makes No the default, so pressing Enter alone cancels.
        LastMsgBoxResult = MsgBox(descripcion, MsgBoxStyle.YesNo Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2, "Fenleza")

        If LastMsgBoxResult = MsgBoxResult.No Then Return 0

        ' The audit row and every delete below run between this Begin Transaction and the Commit
        ' at the end, on the same connection.
        Connection.Ejecutar("Begin Transaction", False)

        Dim objDatosCliente As Long

        ' Where 0 = 1 returns the table's columns with no rows, giving an empty table to add the
        ' one audit row to.
        Using tbBitacora As DataTable = Connection.Consultar("Select * From TbBitacora Where 0 = 1", "TbBitacora", True, True)

            Dim drBitacora As DataRow = tbBitacora.NewRow
            ' Defaults are filled before the explicit columns are set below, so those values take
            ' precedence.
            Connection.ValoresPredeterminados(tbBitacora, drBitacora)
            tbBitacora.Rows.Add(drBitacora)

            ' The audit row's IdSistema takes idSubRegistro, not the current user's id; the user
            ' id goes into IdUsuario.
            drBitacora.Item("IdSistema") = idSubRegistro
            drBitacora.Item("IdUsuario") = LicenseManager.CurrentUser.ID
            drBitacora.Item("IdRegistro") = idRegistro
            drBitacora.Item(StringDecoder.GetString(-943717850)) = tipoObjeto
            drBitacora.Item("IdTipoBitacora") = 1


            Connection.Guardar("TbBitacora", True)

            objDatosCliente = CType(drBitacora.Item("IdNota"), Long)

        End Using

        Select Case tipoObjeto

            Case DrataLor.Estructuras.dcTipoObjeto.Compra, DrataLor.Estructuras.dcTipoObjeto.Movimiento

                Connection.Ejecutar(StringDecoder.GetString(-943489958) & CStr(idRegistro) & StringDecoder.GetString(-943703518), False)
                ' Deletes the link rows whose parent is this record with parent type 102. The
                ' product and contact branches below use 116.
                Connection.Ejecutar("Delete From TbDocumentoVinculo Where VinculoPadreTipo = 102 And VinculoPadre = " & CStr(idRegistro), False)

                Connection.GuardarBitacora(tipoObjeto, idRegistro, idRegistro, String.Empty, idSubRegistro, DrataLor.Estructuras.grTipoBitacora.Baja)

            Case DrataLor.Estructuras.dcTipoObjeto.Usuario

                Connection.Ejecutar(StringDecoder.GetString(-943489881) & CStr(idRegistro) & StringDecoder.GetString(-943703518), False)

                Using tbUsuario As DataTable = Connection.Consultar(StringDecoder.GetString(-943669269) & CStr(idRegistro), True)
                    ' The audit entry records the IdUsuario read back by this query, which needs
                    ' at least one row to exist.
                    Connection.GuardarBitacora(tipoObjeto, idRegistro, CLng(tbUsuario.Rows.Item(0).Item("IdUsuario")), String.Empty, idSubRegistro, DrataLor.Estructuras.grTipoBitacora.Baja)
                End Using

            ' Paquete and Insumo are deleted here, although the checks above test only Producto
            ' and Servicio.
            Case DrataLor.Estructuras.dcTipoObjeto.Producto, DrataLor.Estructuras.dcTipoObjeto.Paquete, DrataLor.Estructuras.dcTipoObjeto.Insumo, DrataLor.Estructuras.dcTipoObjeto.Servicio

                Connection.Ejecutar(StringDecoder.GetString(-943489838) & CStr(idRegistro) & StringDecoder.GetString(-943703518), False)
                Connection.Ejecutar("Delete From TbDocumentoVinculo Where VinculoPadreTipo = 116 And VinculoPadre = " & CStr(idRegistro), False)

                Connection.GuardarBitacora(tipoObjeto, idRegistro, 0, String.Empty, idSubRegistro, DrataLor.Estructuras.grTipoBitacora.Baja)

            Case DrataLor.Estructuras.dcTipoObjeto.Contacto

                Connection.Ejecutar(StringDecoder.GetString(-943489838) & CStr(idRegistro) & StringDecoder.GetString(-943703518), False)
                Connection.Ejecutar("Delete From TbDocumentoVinculo Where VinculoPadreTipo = 116 And VinculoPadre = " & CStr(idRegistro), False)
                Connection.Ejecutar(StringDecoder.GetString(-943489217) & CStr(idRegistro) & StringDecoder.GetString(-943673177) & CStr(116), False)
                Connection.GuardarBitacora(tipoObjeto, idRegistro, 0, String.Empty, idSubRegistro, DrataLor.Estructuras.grTipoBitacora.Baja)

        End Select

        Connection.Ejecutar("Commit Transaction", False)

        Return 2

    End Function

#End Region

#Region "Mensajes de Ayuda"

    ''' <summary>
    ''' Adds the help button once per toolbar, with a checkable item under it bound to mensaje
    ''' through Tag. The checked state comes from the key "FrMaMensajeAyuda" &amp; owner name with a
    ''' default of 1, so owner "frmClCliente" reads "FrMaMensajeAyudafrmClCliente". A Nothing
    ''' toolbar is ignored.
    ''' </summary>
    Friend Sub AddHelpMenu(ByVal toolStrip As System.Windows.Forms.ToolStrip, ByVal nPropietario As String, ByVal mensaje As objContenidos.clsMensajeAyuda)

        If toolStrip Is Nothing Then Exit Sub


        ' A toolbar that already has BTMostrarAyuda is left alone, and mensaje is not updated in
        ' that case.
        If Not toolStrip.Items.ContainsKey("BTMostrarAyuda") Then

            ' Only a stored 1 turns help on; any other byte value turns it off.
            mensaje.Activo = CBool(IIf(CByte(ReadKeyValue("FrMaMensajeAyuda" & nPropietario, 1)) = 1, True, False))
            mensaje.NombrePropietario = nPropietario

            AddToolStripSeparator(toolStrip, "SNMostrarAyuda", String.Empty)
            AddToolStripButton(String.Empty, toolStrip, "BTMostrarAyuda", 40, "BTMostrarAyuda", String.Empty, 0, New System.EventHandler(AddressOf HelpMenuItem_Click), String.Empty, 2)

            AddToolStripButton(String.Empty, toolStrip, "MNMostrarAyudaContextual", 41, String.Empty, String.Empty, 0, New System.EventHandler(AddressOf HelpMenuItem_Click), "BTMostrarAyuda", 3)

            ' The search is recursive because the item sits under BTMostrarAyuda rather than at
            ' the top level.
            With CType(toolStrip.Items.Find("MNMostrarAyudaContextual", True)(0), System.Windows.Forms.ToolStripMenuItem)
                .Checked = mensaje.Activo
                .Tag = mensaje
            End With

        End If

    End Sub
    ''' <summary>
    ''' Both the button and the item route here, but only the item acts. It flips its check, copies
    ''' it to the message object in Tag, and stores 1 or 0 under the key AddHelpMenu reads.
    ''' </summary>
    Private Sub HelpMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs)

        Dim nombre As String = DirectCast(sender, System.Windows.Forms.ToolStripItem).Name

        If nombre = "MNMostrarAyudaContextual" Then

            With DirectCast(sender, System.Windows.Forms.ToolStripMenuItem)

                .Checked = CBool(IIf(.Checked = True, False, True))
                CType(.Tag, objContenidos.clsMensajeAyuda).Activo = .Checked

                WriteKeyValue("FrMaMensajeAyuda" & CType(.Tag, objContenidos.clsMensajeAyuda).NombrePropietario, CByte(IIf(.Checked = True, 1, 0)))

            End With

        End If

    End Sub
    ''' <summary>
    ''' Disposes the message object held in the item's Tag and clears the Tag. The button and the
    ''' item stay on the toolbar.
    ''' </summary>
    Friend Sub RemoveHelpMenu(ByVal toolStrip As System.Windows.Forms.ToolStrip)

        If toolStrip Is Nothing Then Exit Sub

        Dim mn() As ToolStripItem = toolStrip.Items.Find("MNMostrarAyudaContextual", True)
        If mn.Length > 0 Then

            With CType(mn(0), System.Windows.Forms.ToolStripMenuItem)
                CType(.Tag, objContenidos.clsMensajeAyuda).Dispose()
                .Tag = Nothing
                RemoveHandler toolStrip.Click, AddressOf HelpMenuItem_Click

            End With

        End If

    End Sub

#End Region

#Region "Cursores Multiples"

    ''' <summary>
    ''' The key is read from control.Handle, which creates the control's window handle if it has
    ''' none yet.
    ''' </summary>
    Friend Sub RegisterControlTracker(ByVal control As System.Windows.Forms.Control, ByVal nombre As String)
        If Not ControlTrackers.Contains(CStr(CInt(control.Handle))) Then
            Dim campo As New ControlTracker(control, nombre)
            ControlTrackers.Add(campo, campo.ControlKey)
        End If
    End Sub
    ''' <summary>
    ''' Disposes and removes the tracker for a control's current handle. An unknown handle leaves
    ''' everything as it is, and any exception is swallowed.
    ''' </summary>
    Friend Sub UnregisterControlTracker(ByVal control As System.Windows.Forms.Control)
        Try

            If ControlTrackers.Contains(CStr(CInt(control.Handle))) Then

                Dim campo As ControlTracker = DirectCast(ControlTrackers.Item(CStr(CInt(control.Handle))), ControlTracker)
                campo.Dispose()
                ControlTrackers.Remove(CStr(CInt(control.Handle)))
                campo = Nothing

            End If

        Catch

        End Try

    End Sub
    ''' <summary>
    ''' Refreshes every tracker registered under nombreObjeto. One whose RefreshControl returns
    ''' False, because its control is disposed or of a type not listed there, is disposed and
    ''' removed. Errors from that removal are swallowed.
    ''' </summary>
    Friend Sub DisposeTrackersNamed(ByVal nombreObjeto As String)
        Dim campo As ControlTracker
        For Each campo In ControlTrackers
            If campo.ControlName = nombreObjeto Then

                If Not campo.RefreshControl(0) Then

                    Try

                        campo.Dispose()
                        ControlTrackers.Remove(campo.ControlKey)

                    Catch

                    End Try

                End If

            End If
        Next
    End Sub

    ''' <summary>
    ''' Always removes the last position, so the positions before it stay valid, and the loop ends
    ''' once the collection is empty.
    ''' </summary>
    Friend Sub DisposeAllTrackers()

        While ControlTrackers.Count > 0

            Dim pos As Integer = ControlTrackers.Count
            DirectCast(ControlTrackers.Item(pos), ControlTracker).Dispose()
            ControlTrackers.Remove(pos)

        End While

    End Sub

#End Region

#Region "Inventario Fisico"

    ''' <summary>
    ''' Does nothing when the hash is empty. Otherwise it adds or updates this installation's
    ''' TbSistema row for the hash, stamping hora, the Windows user name with slashes, the
    ''' connection type and 1 in NombreEquipo. It then adds or updates a TbBD row by computer name
    ''' for this hash and connection type. Every exception is swallowed.
    ''' </summary>
    Friend Sub SaveSystemHashRecord(ByVal hora As DateTime, ByVal conexion As DrataLor.clsConexion)

        If Variables.HashSistema.Length = 0 Then Exit Sub

        Dim dr As DataRow

        Try

            ' Single quotes in the hash are doubled before it goes into the literal.
            Using dtSistema As DataTable = conexion.Consultar("Select * From TbSistema Where HashSistema = '" & Variables.HashSistema.Replace("'", "''") & "'", "TbSistema", False, True)

                If dtSistema.Rows.Count = 0 Then

                    dr = dtSistema.NewRow
                    dtSistema.Rows.Add(dr)

                    conexion.ValoresPredeterminados(dtSistema, dr)

                    ' A new row gets IdSistema 0 and the hash, after the defaults are applied.
                    dr.Item("IdSistema") = 0
                    dr.Item("HashSistema") = Variables.HashSistema

                Else

                    dr = dtSistema.Rows(0)

                End If

                dr.Item(StringDecoder.GetString(-943717029)) = hora
                dr.Item(StringDecoder.GetString(-943717850)) = My.User.Name.Replace("\"c, "/"c)
                dr.Item(StringDecoder.GetString(-943715989)) = conexion.TipoConexion
                dr.Item("NombreEquipo") = 1

                conexion.Guardar("TbSistema", True)

                dr = Nothing

            End Using

            Using dtBD As DataTable = conexion.Consultar("Select * From TbBD Where HashSistema = '" & Variables.HashSistema.Replace("'", "''") & "' And TipoConexion = " & CStr(conexion.TipoConexion), "TbSistema", False, True)

                ' With no TbBD row for this hash and connection type, a row matched by computer
                ' name is reused or created and pointed at them.
                If dtBD.Rows.Count = 0 Then

                    conexion.Guardar("TbSistema", True)

                    Using dtBDN As DataTable = conexion.Consultar("Select * From TbBD Where Nombre = '" & My.Computer.Name.Replace("\"c, "/"c).Replace("'", "''") & "'", "TbSistema", False, True)

                        dr = Nothing

                        If dtBDN.Rows.Count = 0 Then

                            dr = dtBDN.NewRow
                            dtBDN.Rows.Add(dr)

                        Else

                            dr = dtBDN.Rows(0)

                        End If

                        dr.Item("Nombre") = My.Computer.Name.Replace("\"c, "/"c)
                        dr.Item(StringDecoder.GetString(-943717029)) = conexion.TipoConexion
                        dr.Item("HashSistema") = Variables.HashSistema
                        dr.Item(StringDecoder.GetString(-943717850)) = hora

                    End Using

                Else

                    ' An existing row only has its time column updated with hora.
                    dr = dtBD.Rows(0)
                    dr.Item(StringDecoder.GetString(-943717850)) = hora

                End If

                conexion.Guardar("TbSistema", True)

            End Using

        Catch

        End Try

    End Sub

    ''' <summary>
    ''' Looks up the current user's TbSistemaFisico row. When it is found with Activo 1, it saves,
    ''' clears Activo on the row whose id is that row's IdNota, shows a modal closing notice over
    ''' MainForm and returns. Otherwise, whether the row was found or newly created, it stamps hora,
    ''' machine and user names, the connection type, 1 and Activo 0, and saves. Every exception is
    ''' swallowed.
    ''' </summary>
    Friend Sub CheckVersionRecord(ByVal hora As DateTime, ByVal conexion As DrataLor.clsConexion)


        Try

            Using dtSistema As DataTable = conexion.Consultar("Select * From TbSistemaFisico Where IdSistemaFisico = " & CStr(LicenseManager.CurrentUser.ID) & StringDecoder.GetString(-943593049), "TbSistema", False, True)

                Dim dr As DataRow

                If dtSistema.Rows.Count = 0 Then

                    dr = dtSistema.NewRow
                    dtSistema.Rows.Add(dr)

                    conexion.ValoresPredeterminados(dtSistema, dr)

                    dr.Item("IdSistema") = LicenseManager.CurrentUser.ID

                Else

                    dr = dtSistema.Rows(0)

                    If CByte(dr.Item("Activo")) = 1 Then

                        conexion.Guardar("TbSistema", True)

                        conexion.Ejecutar("Update TbSistemaFisico Set Activo = 0 Where IdSistemaFisico = " & CStr(CLng(dr.Item("IdNota"))) & StringDecoder.GetString(-943703518), False)

                        ' ShowDialog blocks until the notice closes, and the Exit Sub that follows
                        ' skips the stamping below.
                        My.Forms.frmAvisoCierre.ShowDialog(MainForm)

                        Exit Sub

                    End If

                End If

                dr.Item(StringDecoder.GetString(-943717029)) = hora
                dr.Item("HashSistema") = My.Computer.Name.Replace("\"c, "/"c)
                dr.Item(StringDecoder.GetString(-943717850)) = My.User.Name.Replace("\"c, "/"c)
                dr.Item(StringDecoder.GetString(-943715989)) = conexion.TipoConexion
                dr.Item("NombreEquipo") = 1
                ' Activo is written as 0, so a row saved by this call does not match the Activo =
                ' 1 test on the next call unless something sets it back to 1.
                dr.Item("Activo") = 0


                conexion.Guardar("TbSistema", True)

                dr = Nothing

            End Using


        Catch

        End Try

    End Sub

    ''' <summary>
    ''' Sets InventarioFisico to NULL on the TbSistema rows with this hash; the rows themselves
    ''' stay.
    ''' </summary>
    Friend Sub DeleteSystemHash()

        Connection.Ejecutar("Update TbSistema Set InventarioFisico = NULL Where HashSistema = '" & Variables.HashSistema.Replace("'", "''") & "'", False)

    End Sub

    Friend Sub DeleteUserRecord()

        ' Uses the same extra filter as the lookup in CheckVersionRecord.
        Connection.Ejecutar("Update TbSistemaFisico Set Activo = 0 Where IdSistemaFisico = " & CStr(LicenseManager.CurrentUser.ID) & StringDecoder.GetString(-943593049), False)

    End Sub
#End Region

    ''' <summary>
    ''' Toggle pair. With asignar True it swaps the caption for a busy title (tituloParametro, or
    ''' system message 9 when that is empty), sets the wait cursor and returns the old caption; the
    ''' titulo passed in is ignored. With asignar False it restores titulo and the default cursor.
    ''' Example: caption "Clientes" is returned by the first call and put back by the second when
    ''' passed as titulo.
    ''' </summary>
    Friend Function SetFormBusy(ByVal fr As Form, ByVal asignar As Boolean, ByVal titulo As String, ByVal tituloParametro As String) As String

        If asignar Then

            titulo = fr.Text

            If tituloParametro.Length = 0 Then
                fr.Text = Variables.MostrarSistema("Editar", 9)
            Else
                fr.Text = tituloParametro
            End If
            fr.Cursor = Cursors.WaitCursor
        Else
            fr.Text = titulo
            fr.Cursor = Cursors.Default
        End If

        Return titulo

    End Function

    Friend Sub SetFormCursor(ByVal fr As Form, ByVal asignar As Boolean)
        If asignar Then
            fr.Cursor = Cursors.WaitCursor
        Else
            fr.Cursor = Cursors.Default
        End If
    End Sub

    ''' <summary>
    ''' Adds, once per nombrePadre, a button named "BTListaAsocicada" &amp; nombrePadre (tipo 4)
    ''' with two items under it (tipo 5), all wired to eventoClick. Because the key includes the
    ''' suffix, one toolbar can carry one such group per nombrePadre.
    ''' </summary>
    Friend Sub AddReportMenuItems(ByVal tc As System.Windows.Forms.ToolStrip, ByVal eventoClick As System.EventHandler, ByVal nombrePadre As String)
        If tc Is Nothing Then Exit Sub

        If Not tc.Items.ContainsKey("BTListaAsocicada" & nombrePadre) Then

            AddToolStripButton(String.Empty, tc, "BTListaAsocicada" & nombrePadre, 19, "BTListaAsocicada", String.Empty, 0, eventoClick, String.Empty, 4)
            AddToolStripButton(String.Empty, tc, "MNAsociarDocumentoLista" & nombrePadre, 49, String.Empty, String.Empty, 0, eventoClick, "BTListaAsocicada" & nombrePadre, 5)
            AddToolStripButton(String.Empty, tc, "MNQuitarDocumentoLista" & nombrePadre, 50, String.Empty, String.Empty, 0, eventoClick, "BTListaAsocicada" & nombrePadre, 5)

        End If

    End Sub

    ''' <summary>
    ''' Splits cadena on ";", drops the first character of each field and reads the rest with Val.
    ''' Fields shorter than two characters are skipped. Example with current user 5: "U5;U12;X"
    ''' gives {12} when esRemitente is True and {5,12} when it is False. Empty input gives an empty
    ''' array.
    ''' </summary>
    Friend Function ParseIdList(ByVal cadena As String, ByVal esRemitente As Boolean) As Long()

        Dim valores() As Long = New Long() {}

        Dim campos() As String
        campos = Split(cadena, ";", , CompareMethod.Binary)

        If campos.Length > 0 Then

            Dim i As Integer

            Dim limiteSuperior As Integer = campos.Length - 1
            Dim limiteInferior As Integer = 0
            For i = limiteInferior To limiteSuperior

                ' Both tests together mean a length of at least 2; a single character would leave
                ' nothing after Substring(1).
                If campos(i).Length > 0 AndAlso campos(i).Length > 1 Then

                    Dim idUsuario As Long = CLng(Val(campos(i).Substring(1)))
                    ' And binds tighter than Or, so the test reads (Not esRemitente And same id)
                    ' Or different id: every other user's id is kept, and the current user's only
                    ' when esRemitente is False.
                    If Not esRemitente And LicenseManager.CurrentUser.ID = idUsuario Or LicenseManager.CurrentUser.ID <> idUsuario Then

                        ' Grows the array by one and fills the new last slot, keeping the input
                        ' order.
                        ReDim Preserve valores(valores.Length)
                        valores(valores.Length - 1) = idUsuario

                    End If

                End If

            Next

        End If

        Return valores

    End Function


#Region "Login"

    ''' <summary>
    ''' Runs only when login is blank or contains "@". It passes login and the locals to
    ''' CodigoEntidad with 2 and idSubRegistro. If the result says the folio is auto-incremental, it
    ''' writes whatever login then holds into TbUsuario, with Consecutivo set to its numeric value,
    ''' and into TbConsecutivo. Example: login "00042" stores Consecutivo 42, since Val ignores the
    ''' leading zeros.
    ''' </summary>
    Friend Sub ReleaseFolioNumber(ByVal idSubRegistro As Long, ByVal idRegistro As Long, ByVal login As String)
        If login.Trim.Length = 0 Or login.Contains("@") Then
            Dim Autoincremental As Boolean = False
            Dim prefijo As String = String.Empty
            Dim consecutivo As Long = 0
            Dim tfFolio As DrataLor.Estructuras.dcTipoFolio = Nothing
            Dim longitud As Long = 0

            Connection.CodigoEntidad(2, idSubRegistro, Autoincremental, login, prefijo, consecutivo, tfFolio, longitud)

            If Autoincremental Then

                ' Single quotes in login are doubled before it goes into the literal.
                Connection.Ejecutar("Update TbUsuario Set Login = '" & login.Replace("'", "''") & "', Consecutivo = " & CStr(CLng(Val(login))) & " Where IdUsuario = " & CStr(idRegistro) & " And IdSubRegistro = " & CStr(idSubRegistro) & StringDecoder.GetString(-943703518), False)
                Connection.Ejecutar("Update TbConsecutivo Set Consecutivo = '" & login.Replace("'", "''") & StringDecoder.GetString(-943490710) & CStr(idRegistro) & StringDecoder.GetString(-943682064) & CStr(idSubRegistro), False)

            End If

        End If

    End Sub
#End Region

#Region "CPF"

    ''' <summary>
    ''' Builds one of three sum queries over account entries for a document. For cpenTp 2 or 3 it
    ''' starts a list of account ids with 176 and adds the id of each matching TbCuenta row for the
    ''' company. If MontoHaber comes back NULL, for example when no entries match the sum,
    ''' calculoErroneo is set to True and 0 is returned. Otherwise the first row's NumeroCambios
    ''' column is returned as Decimal.
    ''' </summary>
    Friend Function GetRemainingAmount(ByVal conexion As DrataLor.clsConexion, ByVal idDocumentoCPF As Long, ByVal idEmpresa As Long, ByVal tipoObjeto As DrataLor.Estructuras.dcTipoObjeto, ByVal cpenTp As Byte, ByRef calculoErroneo As Boolean) As Decimal

        Dim sSql As String = String.Empty
        Dim cuentas As String
        If cpenTp = 3 Or cpenTp = 2 Then

            cuentas = "176"

            Using tb As DataTable = conexion.Consultar("Select * From TbCuenta Where IdEmpresa = " & CStr(idEmpresa) & " And IdTipoCuenta = " & CStr(208) & StringDecoder.GetString(-943717017) & CStr(306) & StringDecoder.GetString(-943695351), True)

                For Each dr As DataRow In tb.Rows
                    cuentas = cuentas & StringDecoder.GetString(-943717017) & CStr(CLng(dr.Item("IdNota")))
                Next

                ' Commas in the list are widened to "','", then a closing piece is appended.
                cuentas = cuentas.Replace(",", "','") & StringDecoder.GetString(-943695351)

            End Using

            If cuentas = "',176" Then
                ' Sums type-208 entries into debits (IdDebeHaber 1) and credits (IdDebeHaber 0),
                ' taking Monto when Moneda is 1 and MontoDolar otherwise. A debit entry with
                ' Moneda 2 and MontoDolar 50 adds 50 to MontoDebe.
                sSql = "Select Sum(Case When IdTipoCuenta = 208 Then Case When IdDebeHaber = 1 Then Case When Moneda = 1 Then Monto Else MontoDolar End Else 0 End Else 0 End) As MontoDebe, Sum(Case When IdTipoCuenta = 208 Then Case When IdDebeHaber = 0 Then Case When Moneda = 1 Then Monto Else MontoDolar End Else 0 End Else 0 End) As MontoHaber From TbCuentaAuxiliar Where IdEmpresa = " & CStr(idEmpresa) & StringDecoder.GetString(-943709555) & CStr(CInt(tipoObjeto)) & StringDecoder.GetString(-943490585) & CStr(idDocumentoCPF)
            Else
                sSql = "Select Sum(Case When '" & cuentas & StringDecoder.GetString(-943602685) & CStr(208) & StringDecoder.GetString(-943717017) & CStr(306) & StringDecoder.GetString(-943490970) & CStr(idDocumentoCPF)
            End If

        Else

            sSql = StringDecoder.GetString(-943490931) & CStr(idEmpresa) & StringDecoder.GetString(-943709555) & CStr(CInt(tipoObjeto)) & StringDecoder.GetString(-943490585) & CStr(idDocumentoCPF)

        End If


        Using dt As DataTable = conexion.Consultar(sSql, True)

            Dim dr As DataRow

            dr = dt.Rows(0)

            ' SQL SUM over no rows yields NULL, which is the case this flags.
            If dr.Item("MontoHaber") Is System.DBNull.Value Then
                calculoErroneo = True
                Return 0
            Else
                Return CDec(dr.Item("NumeroCambios"))
            End If

        End Using

    End Function

#End Region

    ''' <summary>
    ''' Day and month are zero-padded, and the hour is 24-hour without a leading zero, so 09:07
    ''' prints as 9:07 and 21:07 as 21:07. The slashes follow the current culture's date separator.
    ''' </summary>
    Friend Function FormatDateText(ByVal fecha As DateTime) As String
        Return Format(fecha, "dd/MM/yyyy H:mm")
    End Function

    ''' <summary>
    ''' Selects the first item whose ColN(2) equals indice. With no match it falls back to index 0,
    ''' which throws on an empty list. Every item must be a celValores for the cast.
    ''' </summary>
    Friend Sub SelectComboValue(ByVal objControl As ComboBox, ByVal indice As String)
        Dim i As Integer
        For i = 0 To objControl.Items.Count - 1
            If CType(objControl.Items(i), DrataLor.Estructuras.celValores).ColN(2) = indice Then
                objControl.SelectedIndex = i
                Exit Sub
            End If
        Next
        objControl.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' Keeps a control that DisposeTrackersNamed can refresh by name. RefreshControl dispatches on
    ''' the control's runtime type to that type's reload method and returns True. It returns False
    ''' for a disposed control or an unlisted type, and the caller then drops the tracker.
    ''' </summary>
    Friend NotInheritable Class ControlTracker
        Implements System.IDisposable

        Friend TrackedControl As System.Windows.Forms.Control
        Private disposedValue As Boolean = False
        Friend ControlName As String
        Friend ControlKey As String

        Friend Sub New(ByVal control As System.Windows.Forms.Control, ByVal nombre As String)
            TrackedControl = control
            ControlName = nombre
            ' The key is fixed at construction. If the control's handle is later recreated,
            ' UnregisterControlTracker builds a different key and leaves this tracker in place.
            ControlKey = CStr(CInt(TrackedControl.Handle))
        End Sub

        ''' <summary>
        ''' Type tests run in order and the first match wins, so a control of a class derived from
        ''' two listed types takes the earlier branch.
        ''' </summary>
        Friend Function RefreshControl(ByVal idUsuarioBloqueo As Long) As Boolean

            ' A disposed control reports False, which is the signal DisposeTrackersNamed uses to
            ' remove the tracker.
            If TrackedControl.IsDisposed Then Return False

            If TypeOf TrackedControl Is ObjectListControl3 Then
                DirectCast(TrackedControl, ObjectListControl3).MarkPendingRows(False)
                Return True

            ElseIf TypeOf TrackedControl Is ColumnSetupControl Then
                DirectCast(TrackedControl, ColumnSetupControl).ApplyFilter(False)
                Return True

            ElseIf TypeOf TrackedControl Is ContentHost Then
                DirectCast(TrackedControl, ContentHost).RefreshContent()
                Return True

            End If

            If TypeOf TrackedControl Is InventoryMovementControl Then
                DirectCast(TrackedControl, InventoryMovementControl).RefreshGrid()
                Return True

            ElseIf TypeOf TrackedControl Is ObjectGridControl Then
                DirectCast(TrackedControl, ObjectGridControl).ResetRowTags(False)
                Return True

            ElseIf TypeOf TrackedControl Is DocumentListControl Then
                DirectCast(TrackedControl, DocumentListControl).Actualizar(False)
                Return True

            ElseIf TypeOf TrackedControl Is DocumentItemsPanel Then
                DirectCast(TrackedControl, DocumentItemsPanel).RestoreRowTags(False)
                Return True

            ElseIf TypeOf TrackedControl Is ObjectGridPanel Then
                DirectCast(TrackedControl, ObjectGridPanel).Reload()
                Return True

            ElseIf TypeOf TrackedControl Is WorkflowLinePanel Then
                DirectCast(TrackedControl, WorkflowLinePanel).Reload()
                Return True

            ElseIf TypeOf TrackedControl Is SignatureListControl Then
                DirectCast(TrackedControl, SignatureListControl).ReloadRows()
                Return True

            ElseIf TypeOf TrackedControl Is ObjectListControl2 Then
                DirectCast(TrackedControl, ObjectListControl2).ReloadAll(False)
                Return True

            ElseIf TypeOf TrackedControl Is RecordBrowserControl Then
                DirectCast(TrackedControl, RecordBrowserControl).Actualizar(False)
                Return True

            ElseIf TypeOf TrackedControl Is MessageListView Then
                DirectCast(TrackedControl, MessageListView).ReindexRowTags()
                Return True

            ElseIf TypeOf TrackedControl Is ObjectBrowserControl Then
                DirectCast(TrackedControl, ObjectBrowserControl).SyncRowTags(False)
                Return True

            ElseIf TypeOf TrackedControl Is ObjectBrowser Then
                DirectCast(TrackedControl, ObjectBrowser).ApplyRowSelection(False)
                Return True

            ElseIf TypeOf TrackedControl Is RecordListControl Then
                DirectCast(TrackedControl, RecordListControl).ReloadRecords(False)
                Return True

            ElseIf TypeOf TrackedControl Is ObjectBrowserControl2 Then
                DirectCast(TrackedControl, ObjectBrowserControl2).MarkRowTags(False)
                Return True

            ElseIf TypeOf TrackedControl Is RecordGridControl Then
                DirectCast(TrackedControl, RecordGridControl).Reload()
                Return True

            ElseIf TypeOf TrackedControl Is ObjectListControl Then
                DirectCast(TrackedControl, ObjectListControl).RefreshRows()
                Return True

            ElseIf TypeOf TrackedControl Is Fenleza.frm_atTicketAtencion Then
                DirectCast(TrackedControl, Fenleza.frm_atTicketAtencion).ActualizarListado()
                Return True

            ElseIf TypeOf TrackedControl Is ContentCard Then
                DirectCast(TrackedControl, ContentCard).RefreshCard()
                Return True

            End If

            Return False

        End Function

        ''' <summary>
        ''' Clears the control reference only once; the control itself is not disposed here.
        ''' </summary>
        Protected Sub ReleaseResources(ByVal disposing As Boolean)
            If Not disposedValue Then
                TrackedControl = Nothing
            End If
            disposedValue = True
        End Sub
        Friend Sub Dispose() Implements IDisposable.Dispose
            ReleaseResources(True)
            System.GC.SuppressFinalize(Me)
        End Sub
    End Class

    ''' <summary>
    ''' One open record window: the form, its key parts, the handlers wired to it and the state to
    ''' restore. Disposing the entry disposes the form as well.
    ''' </summary>
    Friend NotInheritable Class OpenFormEntry
        Implements System.IDisposable
        Friend Form As Fenleza.frmDatos
        Friend RecordId As Long
        Friend ParentId As Long
        Friend FormName As String
        Friend SavedHandler As Fenleza.frmDatos.GuardadoHandler
        Friend NavigateHandler As Fenleza.frmDatos.NavegacionHandler
        ''' <summary>
        ''' Starts Maximized in CreateOrShowForm. SetFormWindowState updates it, never to Minimized.
        ''' </summary>
        Friend SavedWindowState As System.Windows.Forms.FormWindowState
        Private disposedValue As Boolean = False

        ''' <summary>
        ''' Disposes the form on the first call only; later calls do nothing. Form must not be
        ''' Nothing on that first call.
        ''' </summary>
        Protected Sub ReleaseForm(ByVal disposing As Boolean)
            If Not disposedValue Then
                Form.Dispose()
                Form = Nothing
            End If
            disposedValue = True
        End Sub
        Friend Sub Dispose() Implements IDisposable.Dispose
            ReleaseForm(True)
            System.GC.SuppressFinalize(Me)
        End Sub
    End Class

End Module
