' Edits one contract condition row of srContratosMC for a client and contract, on a form derived
' from Fenleza.frmDatos whose content is split into numbered tab buttons. Cargar stores the client
' and contract indices, builds the tabs and toolbars through CargarFicha(0), and titles the window
' with the client name and condition value. Selecting a tab runs CargarFicha and PrepararFicha,
' which load tab 1 at most once per load cycle and link the series panel to the condition panel.
' Events from both panels drive the modified flag of tab 1, and Guardar validates and writes that
' tab inside a SQL transaction before logging an insert or update.
Imports DrataLor
Imports objFichas

Public Class frm_srCondicionContrato
    Inherits Fenleza.frmDatos

#Region "Variables"
    ''' <summary>
    ''' Passed to MostrarDatosCliente whenever tab 1 is prepared, and its RazonSocial is read for
    ''' the window title after loading and after each save.
    ''' </summary>
    Private pCliente As DrataLor.Estructuras.celCliente
    Private pIndiceGrupoFacturacion As Long
    Private pIndiceCliente As Long
    Private pIndiceContrato As Long
    ''' <summary>
    ''' Taken from srContratos.Estado when a contract index is set, otherwise sinAccion; it hides a
    ''' toolbar button when closed and sets the last argument of SyncSchedule.
    ''' </summary>
    Private pEstado As DrataLor.Estructuras.dcEstadoDocumento
    ''' <summary>
    ''' True when the contract's Recurrente column holds 1.
    ''' </summary>
    Private pCerrado As Boolean
#End Region

    ''' <summary>
    ''' The indices are stored before CargarFicha(0) because that call reads pIndiceContrato to
    ''' query the contract state.
    ''' </summary>
    Public Overrides Sub Cargar(ByVal mIndice As Long, ByVal mEmpresa As Long, ByVal mIndiceCliente As Long, ByVal mIndiceContrato As Long, ByVal Opcion3 As Long, ByVal Opcion4 As Long, ByVal mTipoObjetoPropietario As DrataLor.Estructuras.dcTipoObjeto, ByVal mLineaFlujoTrabajo As DrataLor.clsLineaFlujoTrabajo)
        Call MyBase.Cargar(mIndice, mEmpresa, mIndiceCliente, mIndiceContrato, Opcion3, Opcion4, mTipoObjetoPropietario, mLineaFlujoTrabajo)
        pIndiceCliente = mIndiceCliente
        pIndiceContrato = mIndiceContrato

        ' Index 0 builds the tab buttons and toolbars rather than the content of one tab.
        CargarFicha(0)
        TerminarCarga(False)
        ObtenerPanelCabecera().Hide()
        TituloVentana(pCliente.RazonSocial & " - " & pnlCondicion.GetValueTextBox().Text)
    End Sub

#Region "Ficha"

    Protected Overrides Sub FichaClick(ByVal mBoton As String, ByVal IndiceContenido As Long, ByRef Cancelar As Boolean)
        ' Cargando stays True while the tab is prepared and focused, and is reset before the base
        ' handler runs.
        Cargando = True

        CargarFicha(IndiceContenido)
        PrepararFicha(IndiceContenido)
        Select Case IndiceContenido
            Case 1
                AppGlobals.Functions.DarFoco(pnlCondicion, False)
            Case 2
                pnlSeries.FocusSelectedItem()
            Case 3
                ' Tab 3 needs the saved record index, which is why it is only added for records
                ' that are not new.
                Call btnProductosSeries1.SetContext(Me.Empresa, Me.Indice)
                AppGlobals.Functions.DarFoco(btnProductosSeries1, False)
            Case 4
                pnlCondicion.capSeries.MostrarBloque()
            ' The caption joins the condition panel's next-button text and its value text.
            Case 5
                capCliente.LoadDocument(Me.Empresa, 0, Me.Indice, 0, "Datos de Contrato: " & pnlCondicion.GetNextButton().Text & " -- Condición: " & pnlCondicion.GetValueTextBox().Text, Estructuras.dcTipoObjeto.sbContratosConfCondiciones)
        End Select
        Cargando = False
        MyBase.FichaClick(mBoton, IndiceContenido, Cancelar)
    End Sub

    Private Sub CargarFicha(ByVal mIndice As Long)
        Dim mFichas As Fichas
        If mIndice = 0 Then
            Call BotonGeneral()
            ' Tab buttons are added only when none exist, in the order 1, 4, 2, and for saved
            ' records 3 and 5; each addition reads the tab set, adds a button, writes the set
            ' back, then adds its configuration menu entry.
            If ObtenerFichas().TotalBotones = 0 Then
                mFichas = ObtenerFichas()
                AppGlobals.AddToolStripButtonFor(Nombre, mFichas, StringTable.GetString(-943674868), 1, StringTable.GetString(-943674868), String.Empty, 1, Nothing, Nothing, 1)
                EstablecerFichas(mFichas)
                AgregarMenuConfig(StringTable.GetString(-943674868), 1)
                mFichas = ObtenerFichas()
                AppGlobals.AddToolStripButtonFor(Nombre, mFichas, StringTable.GetString(-943692287), 4, StringTable.GetString(-943674868), String.Empty, 4, Nothing, Nothing, 1)
                EstablecerFichas(mFichas)
                AgregarMenuConfig(StringTable.GetString(-943692287), 4)
                mFichas = ObtenerFichas()
                AppGlobals.AddToolStripButtonFor(Nombre, mFichas, StringTable.GetString(-943522141), 2, StringTable.GetString(-943674868), String.Empty, 2, Nothing, Nothing, 1)
                EstablecerFichas(mFichas)
                AgregarMenuConfig(StringTable.GetString(-943522141), 2)
                ' Tabs 3 and 5 use Me.Indice, so they are only offered once the record exists.
                If Not Me.Nuevo Then
                    mFichas = ObtenerFichas()
                    AppGlobals.AddToolStripButtonFor(Nombre, mFichas, StringTable.GetString(-943640882), 3, StringTable.GetString(-943674868), String.Empty, 3, Nothing, Nothing, 1)
                    EstablecerFichas(mFichas)
                    AgregarMenuConfig(StringTable.GetString(-943640882), 3)
                    mFichas = ObtenerFichas()
                    AppGlobals.AddToolStripButtonFor(Nombre, mFichas, StringTable.GetString(-943655368), 5, StringTable.GetString(-943674868), String.Empty, 5, Nothing, Nothing, 1)
                    EstablecerFichas(mFichas)
                    AgregarMenuConfig(StringTable.GetString(-943655368), 5)
                End If
            End If

            ' The title strip is read, changed and written back for each addition, the same
            ' pattern used for the tab set; the refresh button routes its click to
            ' BarraBotonClick.
            Dim tos As ToolStrip
            tos = pnlSeries.TitleStrip()
            AppGlobals.AddToolStripSeparator(tos, "IconosBarra", String.Empty)
            pnlSeries.SetTitleStrip(tos)
            tos = pnlSeries.TitleStrip()
            AppGlobals.AddToolStripButton(String.Empty, tos, StringTable.GetString(-943648226), 15, StringTable.GetString(-943648226), String.Empty, 0, AddressOf BarraBotonClick, String.Empty, 1)
            pnlSeries.SetTitleStrip(tos)
            accBoton.Tag = String.Empty

            ObtenerFichas().BringToFront()
            ObtenerPanelPrincipal().Controls.Item(StringTable.GetString(-943684137)).BringToFront()
            ObtenerPanelCabecera().SendToBack()


            '----------------------------------------------------------------------
            '-- Barra Principal
            '

            AppGlobals.AddToolStripSeparator(ToolStrip1, "IcoBarra", String.Empty)

            ' Buttons are named by the table strings that BotonClick compares against to dispatch
            ' their clicks.
            AppGlobals.AddToolStripButton(String.Empty, ToolStrip1, StringTable.GetString(-943663910), 14, StringTable.GetString(-943663214), String.Empty, 0, AddressOf BarraBotonClick, String.Empty, 1)
            AppGlobals.AddToolStripSeparator(ToolStrip1, StringTable.GetString(-943639449), String.Empty)

            AppGlobals.AddToolStripButton(Nombre, ToolStrip1, StringTable.GetString(-943583221), 1, StringTable.GetString(-943671854), String.Empty, 0, AddressOf BarraBotonClick, String.Empty, 1)

            If pIndiceContrato > 0 Then
                ' Rows.Item(0) raises an exception if no contract row matches the index.
                Using myDatos As DataTable = AppGlobals.Connection.Consultar("SELECT Estado, Recurrente FROM srContratos WHERE Indice=" & pIndiceContrato, True)
                    With myDatos.Rows.Item(0)
                        pEstado = .Item("Estado")
                        pCerrado = CByte(.Item("Recurrente")) = 1
                    End With
                End Using
            Else
                pEstado = Estructuras.dcEstadoDocumento.sinAccion
            End If
            ' The form opens with saving hidden; PrepararFicha shows it again for new records.
            MostrarGuardar(False)

            If pEstado = Estructuras.dcEstadoDocumento.cerrado Then
                ' The same button is hidden either when the contract is closed or when the
                ' permission check fails.
                AppGlobals.Functions.BotonVisible(ToolStrip1, StringTable.GetString(-943684645), False, True)
            End If

            If LicenseManager.HasPermission("CondicionesConfiguraEliminar", Empresa) = False Then
                AppGlobals.Functions.BotonVisible(ToolStrip1, StringTable.GetString(-943684645), False, True)
            End If
        Else

            ' <Ficha> - Configurar Menú principal y de pantalla
            If ObtenerFichas().BotonPreparado(mIndice) Then Exit Sub

            ' The tab is marked prepared before its work, so later calls for it return at the
            ' check above; only tab 1 has preparation work.
            ObtenerFichas().BotonPreparado(mIndice) = True
            Select Case mIndice
                Case 1
                    pnlCondicion.LoadCaptures(Empresa, Me.TipoObjetoPropietario)
                    pnlSeries.LoadButtonBar()
                    pnlSeries.SetEditMode(False)
            End Select

        End If
    End Sub

    ''' <summary>
    ''' Does nothing for tabs already loaded. For a new record any tab request loads tab 1 empty and
    ''' marks tabs 1, 2 and 4 loaded and unmodified; for a saved record only tab 1 loads data, and
    ''' every other tab just has its flags set.
    ''' </summary>
    Private Sub PrepararFicha(ByVal mIndice As Long)
        If ObtenerFichas().BotonCargado(mIndice) Then Exit Sub
        If Me.Nuevo Then
            CargarFicha(1)
            ObtenerFichas().BotonCargado(1) = True
            ObtenerFichas().BotonCargado(2) = True
            ObtenerFichas().BotonCargado(4) = True
            ObtenerFichas().BotonModificando(1) = False
            ObtenerFichas().BotonModificando(2) = False
            ObtenerFichas().BotonModificando(4) = False
            ' Order matters: the condition panel is initialized before LoadContext receives it,
            ' and its document is loaded before its start and end dates feed the series date
            ' range.
            pnlCondicion.Initialize(Me.Empresa, pIndiceCliente, pIndiceContrato, Me.TipoObjetoPropietario)
            pnlSeries.LoadContext(Me.Empresa, pIndiceCliente, pIndiceContrato, pnlCondicion)
            pnlCondicion.LoadDocument(True, 0, Nothing)
            pnlSeries.SetScheduleId(True, 0)
            pnlSeries.SetDateRange(pnlCondicion.FechaInicio, pnlCondicion.FechaFin)
            ' The condition panel's host is moved into pnlSuperior and docked to fill it.
            pnlCondicion.GetHostPanel().Parent = Me.pnlSuperior
            pnlCondicion.GetHostPanel().Dock = DockStyle.Fill

            AppGlobals.Variables.MostrarDatosCliente(AppGlobals.Connection, pCliente, pIndiceCliente, False, Me.Empresa, 0)
            '-----------------------------------------------------------------------------
            AppGlobals.Functions.BotonVisible(ToolStrip1, StringTable.GetString(-943583221), False, True)
            ' New records open directly in edit mode.
            MostrarGuardar(True)
        Else
            Select Case mIndice
                Case 1
                    ' The query must return one row; its Contrato and Cliente values replace the
                    ' indices given to Cargar, so a saved record always uses its stored owner.
                    Using myDatos As DataTable = AppGlobals.Connection.Consultar("SELECT * FROM srContratosMC WITH (NoLock) WHERE Indice=" & Indice, True)
                        With myDatos.Rows.Item(0)
                            pIndiceContrato = CLng(.Item("Contrato"))
                            pIndiceCliente = CLng(.Item("Cliente"))
                        End With
                        ' Fills the form's bound fields from the same table before the condition
                        ' panel loads its document from it.
                        AppGlobals.Connection.CargarCamposVentana(Me, Campos, myDatos, StringTable.GetString(-943516675), False)
                        pnlCondicion.Initialize(Me.Empresa, pIndiceCliente, pIndiceContrato, Me.TipoObjetoPropietario)
                        pnlCondicion.LoadDocument(False, Me.Indice, myDatos)
                    End Using
                    pnlSeries.LoadContext(Me.Empresa, pIndiceCliente, pIndiceContrato, pnlCondicion)
                    pnlSeries.SetScheduleId(False, Me.Indice)
                    pnlSeries.SetDateRange(pnlCondicion.FechaInicio, pnlCondicion.FechaFin)
                    pnlSeries.SetEditMode(False)
                    pnlCondicion.GetHostPanel().Parent = Me.pnlSuperior
                    pnlCondicion.GetHostPanel().Dock = DockStyle.Fill

                    AppGlobals.Variables.MostrarDatosCliente(AppGlobals.Connection, pCliente, pIndiceCliente, False, Me.Empresa, 0)
                    ' With no contract both toolbar buttons are hidden, otherwise both are shown.
                    If pIndiceContrato = 0 Then
                        AppGlobals.Functions.BotonVisible(ToolStrip1, StringTable.GetString(-943639449), False, True)
                        AppGlobals.Functions.BotonVisible(ToolStrip1, StringTable.GetString(-943583221), False, True)
                    Else
                        AppGlobals.Functions.BotonVisible(ToolStrip1, StringTable.GetString(-943639449), True, True)
                        AppGlobals.Functions.BotonVisible(ToolStrip1, StringTable.GetString(-943583221), True, True)
                    End If

                    CargarExistenProductoSerie()
            End Select

            ' Reloading the tab clears its modified flag, so freshly loaded data is not treated as
            ' an edit.
            ObtenerFichas().BotonModificando(mIndice) = False
            ObtenerFichas().BotonCargado(mIndice) = True

        End If

    End Sub

#End Region

#Region "Guardar"

    ''' <summary>
    ''' Returns False without touching the database when tab 1 is unmodified or fails validation.
    ''' </summary>
    Protected Overrides Function Guardar() As Boolean

        If Not ObtenerFichas().BotonModificando(1) Then Return False
        If Not ValidarFicha(1) Then Return False

        '------------------------------------------
        '-- Guardado

        Espera_Guardar(True)

        ' -- Transacción .... 
        AppGlobals.Connection.Ejecutar("BEGIN TRAN", False)

        ' The transaction is opened and closed as plain SQL on the shared connection, so all
        ' writes in GuardarFicha fall inside it; a failed save rolls back, and an exception rolls
        ' back and is rethrown after the wait state ends.
        Try
            If Not GuardarFicha(1) Then
                AppGlobals.Connection.Ejecutar("ROLLBACK TRAN", False)
                Espera_Guardar(False)
                Return False
            End If

            AppGlobals.Connection.Ejecutar("COMMIT TRAN", False)
        Catch
            AppGlobals.Connection.Ejecutar("ROLLBACK TRAN", False)
            Espera_Guardar(False)
            Throw
        End Try

        Espera_Guardar(False)

        ' Called before Nuevo is cleared, so it still receives whether the record was new.
        Call Guardado(Me.Indice, Me.Nuevo)

        If Me.Nuevo Then

            Me.Nuevo = False

            ' Once inserted, the open-form entry is moved from IndiceOrigen to the new Indice and
            ' an insert is logged; saved records log an update instead.
            Call AppGlobals.MoveOpenEntry(Me.IndiceOrigen, Me.Name, Me.Empresa, Me.Indice, 0)
            AppGlobals.Connection.GuardarBitacora(Estructuras.dcTipoObjeto.sbContratosConfCondiciones, Me.Indice, pIndiceCliente, String.Empty, Me.Empresa, Estructuras.grTipoBitacora.btInsertarRegistro)

        Else
            AppGlobals.Connection.GuardarBitacora(Estructuras.dcTipoObjeto.sbContratosConfCondiciones, Me.Indice, pIndiceCliente, String.Empty, Me.Empresa, Estructuras.grTipoBitacora.btActualizarRegistro)
        End If

        TituloVentana(pCliente.RazonSocial & " - " & pnlCondicion.GetValueTextBox().Text)
        AppGlobals.DisposeTrackersNamed("CondicionesContratoActualizar")
        MostrarGuardar(False)
        ObtenerFichas().BotonModificando(1) = False
        ' The modified flag of tab 1 is cleared before the base save runs.
        Return MyBase.Guardar()

    End Function

    Private Function ValidarFicha(ByVal mIndice As Long) As Boolean
        ' A tab with no pending changes always passes.
        If Not ObtenerFichas().BotonModificando(mIndice) Then Return True

        Dim O As Control
        Dim myInformativo As DrataLor.Estructuras.ValidacionCampo

        ' Three checks run in order, field rules, then the series panel, then the condition panel,
        ' and each failure switches to the tab holding the problem.
        Select Case mIndice

            Case 1
                myInformativo = AppGlobals.Connection.ValidarCamposVentana(Me, Campos, StringTable.GetString(-943516675), False)
                If Not myInformativo.Valido Then
                    ObtenerFichas().BotonSeleccionado(False, False) = myInformativo.IndiceContenido
                    ' The field validator returns a message number, which is converted and shown
                    ' before focusing the failing control.
                    MsgBox(AppGlobals.Variables.MostrarSistema(StringTable.GetString(-943667312), CInt(myInformativo.MensajeError)), MsgBoxStyle.Information, StringTable.GetString(-943712925))
                    AppGlobals.Functions.DarFoco(myInformativo.Objeto, True)
                    Return False
                End If
                ' When AreAllEmpty returns False, tab 2 is selected and the save is refused with
                ' no message.
                If Not Me.pnlSeries.AreAllEmpty() Then
                    ObtenerFichas().BotonSeleccionado(False, False) = 2
                    Return False
                End If

                ' ValidateForm returns Nothing when the form is valid, otherwise the control to
                ' focus.
                O = Me.pnlCondicion.ValidateForm()
                If Not O Is Nothing Then
                    ObtenerFichas().BotonSeleccionado(False, False) = 1
                    AppGlobals.Functions.DarFoco(O, True)
                    Return False
                End If
        End Select

        Return True
    End Function

    Private Function GuardarFicha(ByVal mIndice As Long) As Boolean
        Dim r As DataRow
        If Not ObtenerFichas().BotonModificando(mIndice) Then Return True
        Select Case mIndice
            Case 1
                ' A new record adds a row with defaults and its company, client and contract; a
                ' saved record edits the single row already read.
                Using myDatos As DataTable = AppGlobals.Connection.Consultar("SELECT * FROM srContratosMC WITH (NoLock) WHERE Indice=" & Indice, "Condicion", True, True)
                    If Nuevo Then
                        r = myDatos.NewRow
                        myDatos.Rows.Add(r)
                        AppGlobals.Connection.ValoresPredeterminados(myDatos, r)
                        r.Item("Empresa") = Me.Empresa
                        r.Item("Cliente") = pIndiceCliente
                        r.Item("Contrato") = pIndiceContrato
                    Else
                        r = myDatos.Rows.Item(0)
                    End If
                    r.Item(StringTable.GetString(-943696601)) = 1
                    pnlCondicion.FillRowFromForm(myDatos)
                    ' After writing, Indice is read back from the row; for new records this is
                    ' where Me.Indice first gets a value, which SaveCaptures and SyncSchedule
                    ' below need.
                    AppGlobals.Connection.Guardar("Condicion", True)
                    Me.Indice = CLng(r.Item("Indice"))
                End Using

                pnlCondicion.SaveCaptures(Me.Indice)
                ' The last argument is True when the contract state is sinAccion, as when Cargar
                ' received contract index 0.
                pnlSeries.SyncSchedule(Me.Indice, pIndiceCliente, pEstado = Estructuras.dcEstadoDocumento.sinAccion)
        End Select

        Return True
    End Function

    Protected Overrides Sub Cancelar()
        ' Clearing the loaded flag forces PrepararFicha to reread tab 1, discarding edits; with no
        ' pending changes only saving is hidden.
        If ObtenerFichas().BotonModificando(1) Then
            ObtenerFichas().BotonCargado(1) = False
            PrepararFicha(1)
        End If

        MostrarGuardar(False)
    End Sub

    Protected Overrides Sub BorrarPrincipal()
        MyBase.BorrarPrincipal()

    End Sub

#End Region

#Region "Propiedades"

    Public Overrides ReadOnly Property Nombre() As String
        Get
            Return "frm_srCondicionContrato"
        End Get
    End Property

    Protected Overrides Sub BotonClick(ByVal mNombre As String, ByVal IndiceContenido As Long)
        ' Returns early when the form is disposed; otherwise the base handler runs before the name
        ' is matched.
        If Me.IsDisposed Then Return
        Call MyBase.BotonClick(mNombre, IndiceContenido)

        Select Case mNombre
            Case StringTable.GetString(-943663910)
                FichaCorreo()
            Case StringTable.GetString(-943648226)
                CargarExistenProductoSerie()
            Case StringTable.GetString(-943583221)
                BitacoraELDETOR()
        End Select
    End Sub


    Protected Overrides Function MostrarGuardar(ByVal Valor As Boolean) As Boolean
        ' The base result, not the requested value, sets the condition panel lock and the series
        ' edit mode.
        Valor = MyBase.MostrarGuardar(Valor)
        pnlCondicion.SetLocked(Valor)
        pnlSeries.SetEditMode(Valor)
        Return Valor
    End Function

#End Region

#Region "Pestaña Contrato"

    Private Sub FichaCorreo()
        ' Nothing opens without a client; otherwise the named form opens for that client with 2 as
        ' its first option.
        If pIndiceCliente = 0 Then Exit Sub
        Call AppGlobals.OpenFormByName(StringTable.GetString(-943669383), Me.Empresa, pIndiceCliente, 2, 0, 0, 0, Nothing, Nothing, Nothing, Nothing, Nothing, False, 0, 0, 0)

    End Sub

#End Region

    Private Sub frm_srCondicionContrato_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        ' Cleanup is skipped when another handler already cancelled the closing.
        If e.Cancel Then
            Exit Sub
        End If

        pnlCondicion.UnbindAndClear()
        pnlSeries.ClearAll()
        btnProductosSeries1.ResetFilters()

    End Sub

    ''' <summary>
    ''' A change of series dates updates the series date range and always marks tab 1 modified.
    ''' </summary>
    Private Sub pnlCondicion_SeriesChanged(mFechaInicio As Date, mFechaFin As Date) Handles pnlCondicion.SeriesChanged
        pnlSeries.SetDateRange(mFechaInicio, mFechaFin)
        ObtenerFichas().BotonModificando(1) = True
    End Sub

    ''' <summary>
    ''' Unlike SeriesChanged, these handlers can also clear the modified flag when Valor is False.
    ''' </summary>
    Private Sub pnlCondicion_ContadoresChanged(Valor As Boolean) Handles pnlCondicion.ContadoresChanged
        ObtenerFichas().BotonModificando(1) = Valor
    End Sub

    Private Sub pnlSeries_StateChanged(Valor As Boolean) Handles pnlSeries.StateChanged
        ObtenerFichas().BotonModificando(1) = Valor
    End Sub

    Private Sub pnlSeries_Refreshed() Handles pnlSeries.Refreshed
        ObtenerFichas().BotonSeleccionado(False, False) = 2
    End Sub

    Private Sub pnlCondicion_StateChanged(ByVal mBoton As String, ByRef Cancelar As Boolean) Handles pnlCondicion.StateChanged
        ' The condition panel's change is cancelled when the series panel already holds an item
        ' with that button name.
        Cancelar = pnlSeries.HasItemWithName(mBoton)
    End Sub

    Public Function ExisteSerieProducto(ByVal NumeroSerie As String, ByVal TipoContador As Long, ByVal IndiceProducto As Long, ByVal IndiceGrupoCompatible As Long) As Integer
        ' Delegates to the series panel so other forms can check a serial number, counter type,
        ' product and compatible group against this condition.
        Return pnlSeries.CheckItemStatus(NumeroSerie, TipoContador, IndiceProducto, IndiceGrupoCompatible)

    End Function

    Private Sub CargarExistenProductoSerie()
        ' The loaded flag is looked up by tab name here; until that tab has loaded the reset is
        ' skipped.
        If ObtenerFichas().BotonCargado(StringTable.GetString(-943522141)) = False Then Exit Sub
        pnlSeries.ResetAllItems()
    End Sub

    Protected Overrides Function AplicacionTecla(ByVal mControl As System.Windows.Forms.Control, ByVal keydata As System.Windows.Forms.Keys) As Boolean
        ' On the series tab, Ctrl+Tab and Ctrl+Shift+Tab move through the series button bar; when
        ' the bar cannot move, or on other tabs, the key goes to the base handler.
        Select Case CStr(ObtenerFichas().BotonSeleccionado(False, False))

            Case StringTable.GetString(-943522141)
                Select Case keydata
                    Case Keys.Control Or Keys.Tab
                        If pnlSeries.ButtonBar().SelectNext(True) Then Return True
                    Case Keys.Control Or Keys.Shift Or Keys.Tab
                        If pnlSeries.ButtonBar().SelectPrevious(True) Then Return True

                End Select
        End Select

        Return MyBase.AplicacionTecla(mControl, keydata)
    End Function

    Private Sub BitacoraELDETOR()
        Dim mNombre As String = "CondicionesBitacora"

        ' Opens the form named CondicionesBitacora keyed by the contract index rather than the
        ' condition index.
        Dim mForma As frmDatos = AppGlobals.OpenFormByName(mNombre, Me.Empresa, pIndiceContrato, 0, 0, 0, 0, Nothing, Nothing, Nothing, Nothing, Nothing, False, 0, 0, 0)

    End Sub

    Friend Sub ApplyConditionIndex(Valor As Long)
        ' Deselects series items by Valor, then selects the field whose name matches the series
        ' tab string.
        pnlSeries.DeselectItems(Valor)
        ObtenerCampos().SelectByName(StringTable.GetString(-943522141), False)
    End Sub
End Class
