' Shows the documents of a workflow line in a list and pushes them through a start step: in list
' mode every eligible document is scheduled, and in single-document mode the document is rendered
' and printed through InvoiceRenderer on a background worker and marked as passed or rejected.
' LoadWorkflowLine must be called first, since it stores the line, object type and document-model
' index, builds the columns and toolbar once, and fills the list through LoadItems. The Iniciar
' and DetenerProceso buttons and the timer started by SetLocked all lead to
' p05CrearProcedimientoLineaFlujoTrabajo, which reads the list items and writes flc_LFTDM_Iniciar
' rows. Item state travels between these methods in SubItems(1).Tag, and only 0 marks an item to
' be processed. The single-document path blocks the UI thread in a DoEvents loop on vEstado while
' ProcessRunner works, and outcomes are reported through StepChanged and Completed.
Imports DrataLor

Partial Public NotInheritable Class WorkflowLineView
    Inherits System.Windows.Forms.UserControl

    Private vBloqueado As Boolean = False
    Private vHayRegistros As Boolean = False
    Private vLookSoloLectura As Boolean = False
    ''' <summary>
    ''' Set after the first LoadWorkflowLine finishes; it keeps the layout, toolbar and list from
    ''' being built twice and lets Formulario_Enter move focus only once the list exists.
    ''' </summary>
    Private vInicioModoCargar As Boolean = False
    Private vLookEditar As Boolean = False
    ''' <summary>
    ''' Set for each document processed in single mode and read after the loop to decide whether
    ''' Completed is raised.
    ''' </summary>
    Private vInicieAprobarLFT As Boolean = False
    Private vTipoObjeto As Estructuras.dcTipoObjeto
    Private vResultadosApobarLFT As ProcessRunner
    ''' <summary>
    ''' Handshake with the background worker: 0 while waiting, 1 when RunProcess returned True, 2
    ''' when it returned False or a stop skipped the worker.
    ''' </summary>
    Private vEstado As Byte = 0
    ''' <summary>
    ''' Zero selects list mode, where every eligible document of the line is scheduled; any other
    ''' value selects single mode for that document model.
    ''' </summary>
    Private vIndiceDocumentoModelo As Long
    Private vSoloLecturaModuloPlantilla As Boolean
    Public _autoRefresh As Boolean = True
    Friend _workflowLine As clsLineaFlujoTrabajo

    Public Event StateChanged As StateChangedHandler
    Public Event StepChanged As StepChangedHandler
    Public Event Completed As CompletedHandler

#Region "Para el BackgruoundWorker"
    ''' <summary>
    ''' Runs ProcessRunner.RunProcess off the UI thread; created once in the constructor and reused
    ''' for every document.
    ''' </summary>
    Private WithEvents AsignarFlujoTrabajo_BackgroundWorker As System.ComponentModel.BackgroundWorker
#End Region

    Public Sub New()
        MyBase.New()
        Me.AsignarFlujoTrabajo_BackgroundWorker = New System.ComponentModel.BackgroundWorker()
        ' Double-buffered user painting limits flicker while DocumentList is refreshed repeatedly
        ' during a run.
        Me.SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.UserPaint Or ControlStyles.DoubleBuffer, True)
        Me.UpdateStyles()
        ' Llamada necesaria para el diseñador.
        InitializeComponent()
    End Sub

#Region "Eventos del BackgruoundWorker"

    Private Sub AsignarFlujoTrabajo_BackgroundWorker_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles AsignarFlujoTrabajo_BackgroundWorker.RunWorkerCompleted
        ' Raised on the UI thread, so it only runs while the wait loop in
        ' p05CrearProcedimientoLineaFlujoTrabajo pumps messages; a True result ends the loop with
        ' state 1, False with state 2.
        vEstado = CByte(IIf(CBool(e.Result), 1, 2))
    End Sub

    Private Sub AsignarFlujoTrabajo_BackgroundWorker_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles AsignarFlujoTrabajo_BackgroundWorker.DoWork
        Dim vArgumentos As ProcessRunner = CType(e.Argument, ProcessRunner)
        ' Only the Boolean from RunProcess crosses back to the UI thread; RunProcess turns
        ' exceptions and cancellation into False, so any failure arrives as state 2.
        e.Result = vArgumentos.RunProcess()
    End Sub

#End Region

#Region "Metodos Públicos"
    ''' <summary>
    ''' Every call overwrites the line, type and document-model index, but window setup and
    ''' LoadItems run only on the first call, so later calls change what the next run uses without
    ''' rebuilding the list.
    ''' </summary>
    Public Sub LoadWorkflowLine( _
          ByRef vLineaFlujoTrabajo As clsLineaFlujoTrabajo, _
          ByVal vTipo As Estructuras.dcTipoObjeto, _
          ByVal pIndiceDocumentoModelo As Long, _
          ByVal pSoloLecturaModuloPlantilla As Boolean)

        vSoloLecturaModuloPlantilla = pSoloLecturaModuloPlantilla
        vIndiceDocumentoModelo = pIndiceDocumentoModelo
        _workflowLine = vLineaFlujoTrabajo
        vTipoObjeto = vTipo

        If vInicioModoCargar = False Then
            Me.DoubleBuffered = True
            Me.SuspendLayout()
            AppGlobals.Languages.CargarOpcionesVentana(Me, 2, Nombre, False, True, Nothing, True, Nothing)
            AppGlobals.Functions.LimpiarVentana(Me)
            Call Me.p04CargarBarraHerrmientas()
            Call Me.LoadItems()
            Me.ResumeLayout()
            vLookSoloLectura = False
            vInicioModoCargar = True
        End If
    End Sub

    ''' <summary>
    ''' Both checks make this repeatable: columns are added only to an empty list and buttons only
    ''' if Iniciar is missing. The buttons start hidden and are shown only after a rejected
    ''' single-document run.
    ''' </summary>
    Private Sub p04CargarBarraHerrmientas()
        If Me.DocumentList.Columns.Count = 0 Then
            Call AppGlobals.AddListViewColumn(Nombre, Me.DocumentList, "Documento", 1, 150, HorizontalAlignment.Left, "")
            Call AppGlobals.AddListViewColumn(Nombre, Me.DocumentList, "Grupo", 2, 100, HorizontalAlignment.Left, "")
            ' These two unnamed columns hold the two halves of the AUX value that LoadItems splits
            ' on an underscore and that the run joins back together.
            Call AppGlobals.AddListViewColumn(Nombre, Me.DocumentList, "", 3, 150, HorizontalAlignment.Left, "")
            Call AppGlobals.AddListViewColumn(Nombre, Me.DocumentList, "", 3, 200, HorizontalAlignment.Left, "")

            Me.DocumentList.SmallImageList = AppGlobals.Functions.IconosEstado
        End If

        If Not Toolbar.Items.ContainsKey("Iniciar") Then
            Call AppGlobals.AddToolStripButton(Nombre, Me.Toolbar, "Iniciar", 1, "", "", 0, AddressOf Toolbar_Boton, "", 1)
            Call AppGlobals.AddToolStripButton(Nombre, Me.Toolbar, "DetenerProceso", 2, "", "", 0, AddressOf Toolbar_Boton, "", 1)
            AppGlobals.Functions.BotonVisible(Toolbar, "Iniciar", False, False)
            AppGlobals.Functions.BotonVisible(Toolbar, "DetenerProceso", False, False)
        End If
    End Sub

    ''' <summary>
    ''' Both buttons share this handler; DetenerProceso reruns the procedure with NoAvisar set,
    ''' which in single mode skips the worker, records the document as rejected and clears its
    ''' agenda entries.
    ''' </summary>
    Private Sub Toolbar_Boton(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim vBoton As ToolStripItem = CType(sender, System.Windows.Forms.ToolStripItem)
        Select Case vBoton.Name
            Case "Iniciar"
                Call Me.p05CrearProcedimientoLineaFlujoTrabajo(False)
            Case "DetenerProceso"
                Call Me.p05CrearProcedimientoLineaFlujoTrabajo(True)
                ' After a stop, Completed is raised here unless the run already raised it, which it
                ' does for a single document model when vSoloLecturaModuloPlantilla is set.
                If Me.vIndiceDocumentoModelo = 0 OrElse Not vSoloLecturaModuloPlantilla Then RaiseEvent Completed()
        End Select
    End Sub

    ''' <summary>
    ''' Fixed key passed to the language and column/button helpers to look up this control's texts.
    ''' </summary>
    Public ReadOnly Property Nombre() As String
        Get
            Return "WorkflowLineView"
        End Get
    End Property

    Public Sub ResetView()

    End Sub

    ''' <summary>
    ''' Before the first load the list has no columns or items, so focus is left alone.
    ''' </summary>
    Private Sub Formulario_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Enter
        If Not Me.vInicioModoCargar Then : Return : End If
        AppGlobals.Functions.DarFoco(Me.DocumentList, False)
    End Sub

#End Region

#Region "Private Usuario"

    ''' <summary>
    ''' Appends to DocumentList without clearing it, so calling it again after LoadWorkflowLine
    ''' lists the documents twice. Nothing is loaded unless the object type is LineaFlujoTrabajo,
    ''' and the placeholder at the end then appears.
    ''' </summary>
    Public Sub LoadItems()
        If Me.vTipoObjeto = Estructuras.dcTipoObjeto.LineaFlujoTrabajo Then
            If Me.vIndiceDocumentoModelo = 0 Then
                ' List mode: rows are filtered by this line, its activity and fixed type and state
                ' values, and each accepted row becomes one item keyed by its ID.
                Using vDt As DataTable = AppGlobals.Connection.Consultar("Select * from flc_LFTDM_Iniciar where ID_LFT=" & _workflowLine.IndiceProcesoLineaFlujoTrabajo & " and SLFT=" & Estructuras.dcTipoObjeto.LineaFlujoTrabajoDocumentoModelo & " and ID_LFTDM=" & _workflowLine.IndiceActividad & " and TLFT=" & Estructuras.dcTipoObjeto.LineaFlujoTrabajo & " and TDOC=" & Estructuras.dcTipoObjeto.DocumentoModelo & " and EST=" & CByte(36) & " and ACT=1", True)
                    For Each dr As DataRow In vDt.Rows
                        If dr.IsNull("AUX") Then Continue For
                        ' A null AUX is skipped first, so CStr never sees DBNull; a row then
                        ' passes when AUX is "1" or contains an underscore and STS is 1.
                        If (CStr(dr("AUX")) = "1" OrElse InStr(CStr(dr("AUX")), "_") > 0) And CByte(dr("STS")) = 1 Then
                            Dim vLista_Item As New ListViewItem
                            Dim vSplit() As String = New String() {}
                            Dim vSector As Integer = 0

                            With vLista_Item
                                .Tag = CLng(dr("ID"))
                                .Name = "ID_" & CStr(dr("ID"))
                                .Text = AppGlobals.Variables.MostrarTipoObjeto(_workflowLine.TipoDocumentoModelo)
                                .SubItems.Add(_workflowLine.EtiquetaAgenda)
                                ' A null STSI leaves sector 0, so a run will pick the item up, and
                                ' the text columns come from ID_TDM and SLFT; ID_TDM 15 gives "15"
                                ' in the first and the SLFT value in the second.
                                If dr.IsNull("STSI") Then
                                    vSplit = Split(CStr(dr("ID_TDM")) & "_" & CStr(dr("SLFT")), "_")
                                    .ImageKey = "Rechazado"
                                    vSector = 0
                                Else
                                    ' Completed steps get sector 2 and pending ones sector 1, and
                                    ' a run skips both; any other STSI value keeps sector 0 and no
                                    ' image, so it is processed again.
                                    Select Case DirectCast(dr("STSI"), Estructuras.flEstadoPaso)
                                        Case Estructuras.flEstadoPaso.Completo
                                            .ImageKey = "Terminado"
                                            vSector = 2
                                        Case Estructuras.flEstadoPaso.Pendiente
                                            .ImageKey = "Paso"
                                            vSector = 1
                                    End Select
                                    vSplit = Split(CStr(dr("AUX")), "_")
                                End If

                                vLista_Item.SubItems.Add(vSplit(0))
                                vLista_Item.SubItems.Add(vSplit(1))
                            End With

                            ' p05CrearProcedimientoLineaFlujoTrabajo processes only items whose
                            ' second subitem carries Tag 0.
                            vLista_Item.SubItems(1).Tag = vSector
                            Me.DocumentList.Items.Add(vLista_Item)
                            vLista_Item = Nothing
                        End If
                    Next
                End Using
            Else
                ' Single mode uses the first row of the result, so an empty result raises an
                ' exception. The item is tagged with the document-model index and its
                ' SubItems(1).Tag is left unset.
                Using vDt As DataTable = AppGlobals.Connection.Consultar("Select * from flc_LFTDM_Iniciar where ID_LFT=" & _workflowLine.IndiceProcesoLineaFlujoTrabajo & " and SLFT=" & Estructuras.dcTipoObjeto.LineaFlujoTrabajoDocumentoModelo & " and ID_TDM=" & vIndiceDocumentoModelo, True)
                    Dim vDr As DataRow = vDt.Rows(0)
                    Dim vLista_Item As New ListViewItem
                    Dim vSplit() As String = Split(CStr(vDr("AUX")), "_")
                    With vLista_Item
                        .Tag = vIndiceDocumentoModelo
                        .Name = "ID_" & CStr(vDr("ID_TDM"))
                        .Text = AppGlobals.Variables.MostrarTipoObjeto(_workflowLine.TipoDocumentoModelo)
                        .SubItems.Add(_workflowLine.EtiquetaAgenda)
                        vLista_Item.SubItems.Add(vSplit(0))
                        vLista_Item.SubItems.Add(vSplit(1))
                        Select Case DirectCast(vDr("STS"), Estructuras.flEstadoPaso)
                            Case Estructuras.flEstadoPaso.Completo
                                .ImageKey = "Terminado"
                            Case Estructuras.flEstadoPaso.Pendiente
                                ' In this mode a pending status shows the Rechazado image; other
                                ' statuses leave no image.
                                .ImageKey = "Rechazado"
                        End Select
                    End With
                    Me.DocumentList.Items.Add(vLista_Item)
                    vLista_Item = Nothing
                End Using
            End If
        End If

        ' The placeholder gets Tag -1 so a run skips it; single mode always adds one item, so the
        ' placeholder only appears in list mode or for other object types.
        If Me.DocumentList.Items.Count = 0 Then
            Me.DocumentList.Items.Add(AppGlobals.Languages.MensajePantallaReferencia(Nombre, "SinRegistros", 2, ""))
            Me.DocumentList.Items(0).SubItems.Add("")
            Me.DocumentList.Items(0).SubItems(1).Tag = -1
        End If
    End Sub

    ''' <summary>
    ''' The window is disabled when Bloquear is True; for a workflow line, locking also starts
    ''' RefreshTimer, which starts the procedure on its next tick.
    ''' </summary>
    Public Sub SetLocked(ByVal Bloquear As Boolean)
        Call AppGlobals.Functions.BloquearVentana(Me, Not Bloquear)
        vBloqueado = Bloquear
        If vTipoObjeto = Estructuras.dcTipoObjeto.LineaFlujoTrabajo Then : If Bloquear Then : Me.RefreshTimer.Start() : End If : End If
    End Sub

    Private Function BloquearControles() As Boolean

        Return True
    End Function

    Public Function CanSave() As Boolean

        Return True

    End Function

    Private Function Es_Cargado() As Boolean

        Return True

    End Function

    ''' <summary>
    ''' While the application is flagged as stopped the timer keeps running and retries on the next
    ''' tick; otherwise it stops first, so the procedure, which can pump messages in its wait loop,
    ''' is not restarted by this timer.
    ''' </summary>
    Private Sub RefreshTimer_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles RefreshTimer.Tick
        If AppGlobals.Connection.GeneralAplicacionDetenida Then : Exit Sub : Else
            Me.RefreshTimer.Stop()
            p05CrearProcedimientoLineaFlujoTrabajo(False)
        End If
    End Sub

    ''' <summary>
    ''' Both buttons are hidden first so they cannot be clicked while a run pumps messages; vHora,
    ''' the server time, makes the save key unique and dates the agenda entries and StepChanged.
    ''' </summary>
    Private Sub p05CrearProcedimientoLineaFlujoTrabajo(ByVal NoAvisar As Boolean)
        Dim vHora As DateTime = AppGlobals.Connection.HoraServidor()
        AppGlobals.Functions.BotonVisible(Toolbar, "Iniciar", False, False)
        AppGlobals.Functions.BotonVisible(Toolbar, "DetenerProceso", False, False)
        If Me.vIndiceDocumentoModelo = 0 Then
            ' The key joins the process index and tick count with no separator, e.g. index 42 at
            ' tick 1000 gives "LFT_TDM_Iniciar_421000"; the query below is registered under it and
            ' Guardar saves through it.
            Dim vClaveOrdenKey As String = "LFT_TDM_Iniciar_" & _workflowLine.IndiceProcesoLineaFlujoTrabajo & vHora.Ticks.ToString
            AppGlobals.Connection.Ejecutar("Select * from flc_Permiso where idTmp=0", False)
            Using vDt As DataTable = AppGlobals.Connection.Consultar("Select * from flc_LFTDM_Iniciar where ID_TMP=" & _workflowLine.IndiceProcesoLineaFlujoTrabajo & " and SLFT=" & Estructuras.dcTipoObjeto.LineaFlujoTrabajoDocumentoModelo, vClaveOrdenKey, True, True)
                For Each vEleccion As ListViewItem In DocumentList.Items
                    ' Tags are not changed here, so scheduled items stay eligible on a later run,
                    ' where the DOC lookup below reuses the existing row instead of adding one.
                    If CInt(vEleccion.SubItems(1).Tag) <> 0 Then Continue For
                    Me.DocumentList.Refresh()
                    Dim vDrg As DataRow() = vDt.Select("DOC=" & CLng(vEleccion.Tag))
                    Dim vDr As DataRow
                    ' A document without a row gets a new one filled with the connection's default
                    ' values and then linked to this process, type and document.
                    If vDrg.Length = 0 Then
                        vDr = vDt.NewRow()
                        vDt.Rows.Add(vDr)
                        Call AppGlobals.Connection.ValoresPredeterminados(vDt, vDr)
                        vDr("ID_TMP") = _workflowLine.IndiceProcesoLineaFlujoTrabajo
                        vDr("SLFT") = Estructuras.dcTipoObjeto.LineaFlujoTrabajoDocumentoModelo
                        vDr("DOC") = CLng(vEleccion.Tag)
                    Else
                        vDr = vDrg(0)
                    End If
                    vDr("STS") = Estructuras.flEstadoPaso.Pendiente
                    vEleccion.ImageKey = "Paso"
                    ' AUX holds the two text columns joined by an underscore, the same form
                    ' LoadItems splits again when STSI is set.
                    vDr("AUX") = vEleccion.SubItems(2).Text & "_" & vEleccion.SubItems(3).Text
                    vDr("AUX1") = LicenseManager.CurrentUser.ID
                    vDr("AUX2") = vEleccion.Text & "//" & vEleccion.SubItems(1).Text
                    vDr("AUX3") = CLng(vEleccion.Tag)
                    vDr("AUX4") = LicenseManager.CurrentUser.Nombre
                    ' Each row is saved as soon as it is filled, and ID_TDM is read from it only
                    ' after this save.
                    AppGlobals.Connection.Guardar(vClaveOrdenKey, False)
                    Dim vDocumentoModelo As Long = CLng(vDr("ID_TDM"))
                    vDr = Nothing
                    Me.DocumentList.Refresh()
                    Dim vObservaciones As String = vEleccion.SubItems(2).Text
                    ' One agenda entry per document, dated with the run's server time and using
                    ' the first text column as its notes.
                    AppGlobals.Connection.ProgramarAgenda(_workflowLine.Empresa, vDocumentoModelo, Estructuras.dcTipoObjeto.Documento, vHora, vObservaciones, _workflowLine.EtiquetaAgenda, 2, _workflowLine.TipoDocumentoModelo, Estructuras.dcTipoObjeto.Documento, _workflowLine.IndiceCliente)
                Next
            End Using
            ' Final save under the same key; StepChanged then reports step 1 as complete with
            ' agenda scheduling requested, even when no item was eligible.
            AppGlobals.Connection.Guardar(vClaveOrdenKey, True)
            RaiseEvent StepChanged(1, Estructuras.flEstadoPaso.Completo, vHora, True)
            AppGlobals.Connection.Ejecutar("Select * from flc_Permiso where ID_TMP=0", False)
        Else
            ''Compruebo el estado en el que me encuentro
            Dim vRevisionEstados As Integer
            ' The EST value of the line's activity row goes to every ProcessRunner of this run;
            ' Rows(0) raises an exception when the activity row is missing.
            Using vDt1 As DataTable = AppGlobals.Connection.Consultar("Select * from flc_LFTDM where flc_LFTDM.ID =" & _workflowLine.IndiceActividad, True)
                Dim vDr1 As DataRow = vDt1.Rows(0)
                vRevisionEstados = CInt(vDr1("EST"))
                vDr1 = Nothing
            End Using

            Dim vClaveOrdenKey As String = "LFT_TDM_Iniciar_" & _workflowLine.IndiceProcesoLineaFlujoTrabajo & vHora.Ticks.ToString
            Using vDt As DataTable = AppGlobals.Connection.Consultar("Select * from flc_LFTDM_Iniciar where ID_TMP=" & _workflowLine.IndiceProcesoLineaFlujoTrabajo & " and SLFT=" & Estructuras.dcTipoObjeto.LineaFlujoTrabajoDocumentoModelo & " and ID_TDM=" & vIndiceDocumentoModelo, vClaveOrdenKey, True, True)
                For Each vEleccion As ListViewItem In DocumentList.Items
                    ' CByte of the unset Tag left by LoadItems in single mode is 0, so that item
                    ' is processed; DOC must then match a row, or the (0) index below raises an
                    ' exception.
                    If CByte(vEleccion.SubItems(1).Tag) = 0 Then
                        vEleccion.ImageKey = "EnProceso"
                        Me.DocumentList.Refresh()
                        Dim vdrG As DataRow = vDt.Select("DOC=" & CLng(vEleccion.Tag))(0)

                        ' Each document gets its own runner, built on the UI thread with its own
                        ' connection, using the line's IndiceDocumentoModelo and the second text
                        ' column as the document.
                        Me.vResultadosApobarLFT = New ProcessRunner(_workflowLine.IndiceDocumentoModelo, _workflowLine.TipoDocumentoModelo, vEleccion.SubItems(3).Text, vRevisionEstados)

                        ' vEstado is set to 0 after RunWorkerAsync, which holds because the
                        ' completion handler cannot run until the loop below pumps messages. With
                        ' NoAvisar the worker is not started and state 2 counts the document as
                        ' rejected.
                        If Not NoAvisar Then
                            Call AsignarFlujoTrabajo_BackgroundWorker.RunWorkerAsync(vResultadosApobarLFT)
                            Me.vEstado = 0
                        Else : Me.vEstado = 2
                        End If

                        ' DoEvents lets the worker's completion event set vEstado and keeps the
                        ' window responsive, and the sleep keeps the loop from spinning.
                        While Me.vEstado = 0
                            System.Windows.Forms.Application.DoEvents()
                            System.Threading.Thread.Sleep(AppGlobals.PollIntervalMs)
                        End While

                        If Me.vEstado = 1 Then
                            vdrG("STS") = Estructuras.flEstadoPaso.Completo
                            vEleccion.ImageKey = "Terminado"
                            vInicieAprobarLFT = True
                        Else
                            vdrG("STS") = Estructuras.flEstadoPaso.Rechazado
                            vEleccion.ImageKey = "Rechazado"
                            vInicieAprobarLFT = False
                            AppGlobals.Functions.BotonVisible(Toolbar, "Iniciar", True, False)
                            AppGlobals.Functions.BotonVisible(Toolbar, "DetenerProceso", True, False)
                            If vSoloLecturaModuloPlantilla Then
                                RaiseEvent Completed()
                            End If
                        End If
                        vdrG("AUX1") = LicenseManager.CurrentUser.ID
                        vdrG("AUX2") = vEleccion.Text & "//" & vEleccion.SubItems(1).Text
                        vdrG("AUX3") = CLng(vEleccion.Tag)
                        vdrG("AUX4") = LicenseManager.CurrentUser.Nombre
                        vdrG("AUX5") = vEleccion.SubItems(2).Text
                        Dim vDocumentoModelo As Long = CLng(vdrG("ID_TDM"))
                        Me.DocumentList.Refresh()

                        AppGlobals.Connection.Ejecutar("Select * from flc_Permiso where idTmp=0", False)
                        AppGlobals.Connection.Guardar(vClaveOrdenKey, False)
                        ' Agenda entries for the document are removed only on success or on a
                        ' stop; a plain rejection keeps them and leaves the buttons visible.
                        If vInicieAprobarLFT Or NoAvisar Then
                            AppGlobals.Connection.BorrarAgenda(vDocumentoModelo, Estructuras.dcTipoObjeto.Documento)
                            AppGlobals.Functions.BotonVisible(Toolbar, "Iniciar", False, False)
                            AppGlobals.Functions.BotonVisible(Toolbar, "DetenerProceso", False, False)
                            AppGlobals.Connection.BorrarAgenda(vDocumentoModelo, Estructuras.dcTipoObjeto.Documento)
                        End If
                        AppGlobals.Connection.Ejecutar("Select * from flc_Permiso where ID_TMP=0", False)

                        vdrG = Nothing
                        ' Disposing the runner after each document also disposes the connection it
                        ' opened.
                        Me.vResultadosApobarLFT.Dispose()
                    End If
                Next
                AppGlobals.Connection.Guardar(vClaveOrdenKey, True)
                ' Completed follows the last document handled; a run with no eligible item reuses
                ' the value left by an earlier run.
                If vInicieAprobarLFT Then
                    RaiseEvent Completed()
                End If
            End Using
        End If
    End Sub

#End Region

    ''' <summary>
    ''' Carries one document's print job to the background worker. It owns a clsConexion that is
    ''' opened in the constructor and disposed with the runner, and RunProcess works only through
    ''' that connection.
    ''' </summary>
    Private NotInheritable Class ProcessRunner
        Implements IDisposable

        Private vDispuesto As Boolean = False
        Private vIndiceDocumentoModelo As Long
        Private vTipoDocumentoModelo As Estructuras.dcTipoObjeto
        Private vRevisionEstados As Integer
        Private vDocumento As String
        Private vConexion As clsConexion

        Public Sub New(ByVal pIndiceDocumentoModelo As Long, ByVal pTipoDocumentoModelo As Estructuras.dcTipoObjeto, ByVal pDocumento As String, ByVal pRevisionEstados As Integer)
            vIndiceDocumentoModelo = pIndiceDocumentoModelo
            vDocumento = pDocumento
            vTipoDocumentoModelo = pTipoDocumentoModelo
            vRevisionEstados = pRevisionEstados
            vConexion = New clsConexion(My.Application.Info, False, AppGlobals.UserMessageText, AppGlobals.ProcessMessageText, AppGlobals.ReportTitleText)
            vConexion.Iniciar("<CONNECTION_ID>", "<CONNECTION_KEY>")
            If vConexion.Conectar(False, False) = 3 Then
                vConexion.Seguridad(LicenseManager.LicenseNumber, LicenseManager.LicenseEdition)
            End If
        End Sub

        ''' <summary>
        ''' Any exception from Desconectar is discarded, so the runner is disposed in every case.
        ''' </summary>
        Public Sub DisconnectSafely(ByVal pConexion As clsConexion)
            Try
                pConexion.Desconectar()
            Catch ex As Exception
            End Try
            Dispose()
        End Sub

        ''' <summary>
        ''' Once vDispuesto is set, repeat calls do nothing; the connection is touched only when
        ''' disposing is True.
        ''' </summary>
        Protected Sub DisposeResources(ByVal disposing As Boolean)
            If Not vDispuesto Then
                If disposing Then
                    RemoveHandler vConexion.Finalizar, AddressOf DisconnectSafely
                    vConexion.Dispose()
                End If
            End If
            vDispuesto = True
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            DisposeResources(True)
            GC.SuppressFinalize(Me)
        End Sub

        ''' <summary>
        ''' Returns False when the renderer reports cancellation right after construction or after
        ''' printing, or when any exception is thrown, and True only when both checks pass; Using
        ''' disposes the renderer before either return.
        ''' </summary>
        Public Function RunProcess() As Boolean
            Try
                vConexion.AplicarIdiomaLocal()
                Using vFactura As New InvoiceRenderer(vIndiceDocumentoModelo, vTipoDocumentoModelo, vConexion, False, False, vDocumento, vRevisionEstados, 0)
                    If vFactura._cancelled Then
                        Return False
                    End If
                    vFactura.AddItem(vIndiceDocumentoModelo, vTipoDocumentoModelo, Nothing)
                    vFactura.Print(Nothing, Nothing)
                    If vFactura._cancelled Then
                        Return False
                    End If
                End Using
            Catch ex As Exception
                Return False
            End Try
            Return True
        End Function
    End Class

    Public Delegate Sub CompletedHandler()
    Public Delegate Sub StateChangedHandler(ByVal Aprobado As Boolean)
    ''' <summary>
    ''' vEstadoPaso is ByRef, but the raise passes an enum constant, so a value a handler assigns to
    ''' it is not seen by this control.
    ''' </summary>
    Public Delegate Sub StepChangedHandler(ByVal IndicePaso As Byte, ByRef vEstadoPaso As Estructuras.flEstadoPaso, ByVal Fecha As DateTime, ByVal ProgramarAgenda As Boolean)

End Class
